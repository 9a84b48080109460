Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDicSelect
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabDic = New System.Windows.Forms.TabPage()
        Me.clbDic = New System.Windows.Forms.CheckedListBox()
        Me.TabPre = New System.Windows.Forms.TabPage()
        Me.clbPre = New System.Windows.Forms.CheckedListBox()
        Me.TabPost = New System.Windows.Forms.TabPage()
        Me.clbPost = New System.Windows.Forms.CheckedListBox()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabDic.SuspendLayout()
        Me.TabPre.SuspendLayout()
        Me.TabPost.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabDic)
        Me.TabControl1.Controls.Add(Me.TabPre)
        Me.TabControl1.Controls.Add(Me.TabPost)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(376, 260)
        Me.TabControl1.TabIndex = 0
        '
        'TabDic
        '
        Me.TabDic.Controls.Add(Me.clbDic)
        Me.TabDic.Name = "TabDic"
        Me.TabDic.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDic.Text = "Словари"
        Me.TabDic.UseVisualStyleBackColor = True
        '
        'clbDic
        '
        Me.clbDic.CheckOnClick = True
        Me.clbDic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbDic.IntegralHeight = False
        Me.clbDic.Name = "clbDic"
        Me.clbDic.TabIndex = 0
        '
        'TabPre
        '
        Me.TabPre.Controls.Add(Me.clbPre)
        Me.TabPre.Name = "TabPre"
        Me.TabPre.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPre.Text = "Предобработка"
        Me.TabPre.UseVisualStyleBackColor = True
        '
        'clbPre
        '
        Me.clbPre.CheckOnClick = True
        Me.clbPre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbPre.IntegralHeight = False
        Me.clbPre.Name = "clbPre"
        Me.clbPre.TabIndex = 0
        '
        'TabPost
        '
        Me.TabPost.Controls.Add(Me.clbPost)
        Me.TabPost.Name = "TabPost"
        Me.TabPost.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPost.Text = "Постобработка"
        Me.TabPost.UseVisualStyleBackColor = True
        '
        'clbPost
        '
        Me.clbPost.CheckOnClick = True
        Me.clbPost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbPost.IntegralHeight = False
        Me.clbPost.Name = "clbPost"
        Me.clbPost.TabIndex = 0
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Location = New System.Drawing.Point(12, 282)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(95, 25)
        Me.btnImport.TabIndex = 1
        Me.btnImport.Text = "Импорт..."
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(212, 282)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 25)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(303, 282)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 25)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Отмена"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmDicSelect
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(400, 319)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.TabControl1)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(320, 240)
        Me.Name = "frmDicSelect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Выбор словарей"
        Me.TabControl1.ResumeLayout(False)
        Me.TabDic.ResumeLayout(False)
        Me.TabPre.ResumeLayout(False)
        Me.TabPost.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabDic As System.Windows.Forms.TabPage
    Friend WithEvents clbDic As System.Windows.Forms.CheckedListBox
    Friend WithEvents TabPre As System.Windows.Forms.TabPage
    Friend WithEvents clbPre As System.Windows.Forms.CheckedListBox
    Friend WithEvents TabPost As System.Windows.Forms.TabPage
    Friend WithEvents clbPost As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
End Namespace
