Namespace belvinia
Friend Class frmSetData
    ''' <summary>
    ''' Set before any Close triggered from this form, so FormClosing can tell a confirmed choice
    ''' from a bare window close and does not run the confirm logic twice.
    ''' </summary>
    Private confirmed As Boolean

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each storage mode is encoded as a DialogResult for the caller: user profile gives OK,
        ' portable gives Cancel, common data gives Abort; if no option is ticked the result is
        ' left as it was.
        If optDataUser.Checked = True Then DialogResult = System.Windows.Forms.DialogResult.OK

        If optDataPortable.Checked = True Then DialogResult = System.Windows.Forms.DialogResult.Cancel
        If optDataCommon.Checked = True Then DialogResult = System.Windows.Forms.DialogResult.Abort

        confirmed = True
        Close()
    End Sub

    Private Sub frmSetData_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by the window's button takes the ticked mode as the confirm button does, since
        ' every DialogResult is read as a mode.
        If Not confirmed AndAlso e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            ' The flag is raised before the nested call because Button1_Click calls Close() again,
            ' which would otherwise re-enter this branch.
            confirmed = True
            Button1_Click(Button1, EventArgs.Empty)
        End If
    End Sub

    Private Sub frmSetData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tooltips name the exact folder each mode would use: a BelviNia folder under roaming
        ' or common application data, or a Portable folder beside the executable.
        ToolTip1.SetToolTip(optDataUser, "Будет использован каталог """ & System.IO.Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), "BelviNia") & """")
        ToolTip1.SetToolTip(optDataCommon, "Будет использован каталог """ & System.IO.Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "BelviNia") & """")
        ToolTip1.SetToolTip(optDataPortable, "Будет использован каталог """ & System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Portable") & """")

        ' The same three paths are shown in read-only view so the user can compare them before
        ' choosing.
        TextBox1.Text = System.IO.Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), "BelviNia")
        TextBox2.Text = System.IO.Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "BelviNia")
        TextBox3.Text = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Portable")
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDataPortable.CheckedChanged
        'портабельный вариант
        If optDataPortable.Checked = True Then
            'программа установлена в системную папку UAC (Win7 (NT 6.0+))
            If System.Environment.OSVersion.Version.Major >= 6.0 AndAlso System.Windows.Forms.Application.StartupPath.ToLower.Contains(":\program files") Then 'наличие ":\" мешает проверить на вершину любого диска
                If System.Windows.Forms.MessageBox.Show("Программа установлена в системную папку ""Program Files"", доступ к записи файлов может быть ограничен службой Windows UAC!" & vbNewLine & "Во избежание проблем рекомендуется НЕ использовать Portable режим, либо переустановить программу в другую папку!", "Предупреждение", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                    ' Choosing Cancel in the warning falls back to the per-user mode, while OK
                    ' keeps portable mode ticked.
                    optDataUser.Checked = True
                End If
            End If

        End If
    End Sub

    Private Sub frmSetData_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Brings the dialog to the foreground once it is first displayed.
        Me.Activate()
    End Sub

    Private Sub optDataUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDataUser.CheckedChanged

    End Sub

End Class
End Namespace
