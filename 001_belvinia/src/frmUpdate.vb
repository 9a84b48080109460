Imports System.Threading.Tasks

Namespace belvinia
''' <summary>
''' Update check (frmWrite_Load, by Settings.AutoUpdate). Reads the update notice from
''' UpdateInfoUrl in the background: the first line is the newest version, the second the address
''' of the download page, the rest the list of changes. A newer version opens this window; a
''' silent check says nothing otherwise.
''' </summary>
Friend Class frmUpdate

    ''' <summary>Address of the update notice; any address the web client reads (http, file). The
    ''' update server can't be had here: it is the stand-in notice beside the exe (stubs/update.txt).</summary>
    Friend Shared UpdateInfoUrl As String = IO.Path.Combine(Application.StartupPath, "update.txt")

    Private DownloadPage As String

    Friend Sub CheckUpdate(ByVal owner As Form, ByVal Silent As Boolean)
        Settings.LastUpdateCheck = Now
        Task.Factory.StartNew(Function() ReadNotice()).ContinueWith(
            Sub(t)
                Try
                    owner.BeginInvoke(New Action(Sub() ShowResult(owner, t, Silent)))
                Catch ex As Exception
                    ' The owner is closed; the result is of no use any more.
                End Try
            End Sub)
    End Sub

    Private Shared Function ReadNotice() As String
        Using wc As New WebClient
            wc.Encoding = System.Text.Encoding.UTF8
            Return wc.DownloadString(UpdateInfoUrl)
        End Using
    End Function

    Private Sub ShowResult(ByVal owner As Form, ByVal t As Task(Of String), ByVal Silent As Boolean)
        Dim lines As String() = Nothing
        Dim newVersion As Version = Nothing
        If Not t.IsFaulted Then
            lines = Split(Replace(t.Result, vbCr, ""), vbLf)
            If lines.Length > 0 Then Version.TryParse(lines(0).Trim, newVersion)
        End If
        If newVersion Is Nothing Then
            If Not Silent Then
                Dim msg As String = "Не удалось получить сведения об обновлениях."
                If t.IsFaulted Then msg &= vbCrLf & t.Exception.GetBaseException.Message
                MessageBox.Show(owner, msg, "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return
        End If
        Dim current As Version = My.Application.Info.Version
        If newVersion <= current Then
            If Not Silent Then MessageBox.Show(owner, "Установлена последняя версия программы.", "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        DownloadPage = If(lines.Length > 1, lines(1).Trim, "")
        lInfo.Text = "Доступна новая версия " & newVersion.ToString & " (установлена " & VersionString & ")"
        TextBox1.Text = If(lines.Length > 2, String.Join(vbCrLf, lines, 2, lines.Length - 2), "")
        btnDownload.Enabled = DownloadPage.Length > 0
        If Not Visible Then Show(owner)
        Activate()
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Try
            Process.Start(DownloadPage)
        Catch ex As Exception
        End Try
        Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
End Namespace
