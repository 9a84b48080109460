Imports System.IO

Namespace belvinia
''' <summary>
''' Editor of auto.cmd in the data folder, the command file that runs after writing when the
''' after-write action is "run a command" (frmWrite.KBW_JobComplete passes it the output folder,
''' the last written folder and the last playlist as %1 %2 %3). Without a file the program's
''' template (resource auto_cmd) is offered.
''' </summary>
Friend Class frmCmdEdit

    Private ReadOnly Property CmdFile As String
        Get
            Return Path.Combine(kbDataFolder.appPath, "auto.cmd")
        End Get
    End Property

    Private Sub frmCmdEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lFile.Text = CmdFile
        If File.Exists(CmdFile) Then
            TextBox1.Text = File.ReadAllText(CmdFile, System.Text.Encoding.Default)
        Else
            TextBox1.Text = My.Resources.auto_cmd
        End If
        TextBox1.Select(0, 0)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' No byte-order mark: the command interpreter would take it for the file's first command.
        File.WriteAllBytes(CmdFile, System.Text.Encoding.Default.GetBytes(TextBox1.Text))
        Close()
    End Sub

    Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click
        TextBox1.Text = My.Resources.auto_cmd
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

End Class
End Namespace
