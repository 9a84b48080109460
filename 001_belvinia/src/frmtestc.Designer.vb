Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmtestc
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla in questo editor di codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SpeechStyleControl31 = New belvinia.SpeechStyleControl3()
        Me.SpeechStyleControl21 = New belvinia.SpeechStyleControl2()
        Me.SuspendLayout()
        '
        'SpeechStyleControl31
        '
        Me.SpeechStyleControl31.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SpeechStyleControl31.Location = New System.Drawing.Point(336, 368)
        Me.SpeechStyleControl31.Name = "SpeechStyleControl31"
        Me.SpeechStyleControl31.Size = New System.Drawing.Size(415, 157)
        Me.SpeechStyleControl31.TabIndex = 1
        '
        'SpeechStyleControl21
        '
        Me.SpeechStyleControl21.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpeechStyleControl21.AutoScroll = True
        Me.SpeechStyleControl21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpeechStyleControl21.Location = New System.Drawing.Point(12, 12)
        Me.SpeechStyleControl21.Name = "SpeechStyleControl21"
        Me.SpeechStyleControl21.Size = New System.Drawing.Size(797, 528)
        Me.SpeechStyleControl21.TabIndex = 0
        '
        'frmtestc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(821, 582)
        Me.Controls.Add(Me.SpeechStyleControl31)
        Me.Controls.Add(Me.SpeechStyleControl21)
        Me.Name = "frmtestc"
        Me.Text = "frmtestc"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SpeechStyleControl21 As belvinia.SpeechStyleControl2
    Friend WithEvents SpeechStyleControl31 As belvinia.SpeechStyleControl3
End Class
End Namespace
