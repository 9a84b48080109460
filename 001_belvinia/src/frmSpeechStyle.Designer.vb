Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpeechStyle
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SpeechStyleControl21 = New belvinia.SpeechStyleControl2()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(737, 597)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'SpeechStyleControl21
        '
        Me.SpeechStyleControl21.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpeechStyleControl21.AutoScroll = True
        Me.SpeechStyleControl21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SpeechStyleControl21.Location = New System.Drawing.Point(0, 0)
        Me.SpeechStyleControl21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SpeechStyleControl21.Name = "SpeechStyleControl21"
        Me.SpeechStyleControl21.Size = New System.Drawing.Size(824, 589)
        Me.SpeechStyleControl21.TabIndex = 0
        '
        'frmSpeechStyle
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(824, 632)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.SpeechStyleControl21)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmSpeechStyle"
        Me.Text = "frmSpeechStyle"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SpeechStyleControl21 As SpeechStyleControl2
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
End Namespace
