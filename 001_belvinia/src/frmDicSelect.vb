Imports System.IO

Namespace belvinia
''' <summary>
''' Choice of the active dictionaries: the main dictionaries (Dic), pre-processing (Dic\1) and
''' post-processing (Dic\2). The checked files are stored as comma lists in Settings.Dic
''' (dicfiles, dicfilesPreprocess, dicfilesPostprocess); "*" means every file of the folder.
''' ImportDicShared copies a dictionary from elsewhere into a dictionary folder.
''' </summary>
Friend Class frmDicSelect

    Private Lists As CheckedListBox()
    Private Folders As String()

    Private Function GetSetting(ByVal i As Integer) As String
        Select Case i
            Case 1 : Return Settings.Dic.dicfilesPreprocess
            Case 2 : Return Settings.Dic.dicfilesPostprocess
            Case Else : Return Settings.Dic.dicfiles
        End Select
    End Function

    Private Sub SetSetting(ByVal i As Integer, ByVal value As String)
        Select Case i
            Case 1 : Settings.Dic.dicfilesPreprocess = value
            Case 2 : Settings.Dic.dicfilesPostprocess = value
            Case Else : Settings.Dic.dicfiles = value
        End Select
    End Sub

    Private Sub FillLists()
        Lists = {clbDic, clbPre, clbPost}
        Folders = {appPath("Dic"), appPath("Dic\1"), appPath("Dic\2")}
        For i As Integer = 0 To 2
            Dim clb As CheckedListBox = Lists(i)
            clb.Items.Clear()
            If Not Directory.Exists(Folders(i)) Then Continue For
            Dim setting As String = GetSetting(i)
            Dim active As New List(Of String)(Split(setting.ToLower, ","))
            Dim files As String() = Directory.GetFiles(Folders(i), "*.dic")
            Array.Sort(files)
            For Each f As String In files
                Dim n As String = Path.GetFileName(f)
                clb.Items.Add(n, setting = "*" OrElse active.Contains(n.ToLower))
            Next
        Next
    End Sub

    ''' <summary>The lists are read again each time the dialog opens.</summary>
    Private Sub frmDicSelect_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then FillLists()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        For i As Integer = 0 To 2
            Dim clb As CheckedListBox = Lists(i)
            ' "*" stays while every file is still checked, so files added later are active too.
            If GetSetting(i) = "*" AndAlso clb.CheckedItems.Count = clb.Items.Count Then Continue For
            Dim names As New List(Of String)
            For Each n As String In clb.CheckedItems
                names.Add(n)
            Next
            SetSetting(i, String.Join(",", names.ToArray))
        Next
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim i As Integer = TabControl1.SelectedIndex
        Dim fn As String = ImportDicShared(Folders(i) & "\")
        If String.IsNullOrEmpty(fn) Then Exit Sub
        Dim idx As Integer = Lists(i).Items.IndexOf(fn)
        If idx < 0 Then idx = Lists(i).Items.Add(fn)
        Lists(i).SetItemChecked(idx, True)
    End Sub

    ''' <summary>
    ''' Asks for a dictionary file and copies it into the folder. A copy into the main dictionary
    ''' folder is made active. Returns the file name, or an empty string when nothing was copied.
    ''' </summary>
    Friend Function ImportDicShared(ByVal folder As String) As String
        Using dlg As New OpenFileDialog
            dlg.Title = "Импорт словаря"
            dlg.Filter = "Словари (*.dic)|*.dic|Все файлы (*.*)|*.*"
            If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return ""
            Dim fn As String = Path.GetFileName(dlg.FileName)
            Dim dest As String = Path.Combine(folder, fn)
            If String.Equals(Path.GetFullPath(dest), Path.GetFullPath(dlg.FileName), StringComparison.OrdinalIgnoreCase) Then Return fn
            If File.Exists(dest) AndAlso MessageBox.Show("Словарь """ & fn & """ уже существует. Заменить?", "BelviNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Return ""
            Directory.CreateDirectory(folder)
            File.Copy(dlg.FileName, dest, True)
            If String.Equals(Path.GetFullPath(folder).TrimEnd("\"c, "/"c), Path.GetFullPath(appPath("Dic")).TrimEnd("\"c, "/"c), StringComparison.OrdinalIgnoreCase) Then
                Dim active As New List(Of String)(Split(Settings.Dic.dicfiles.ToLower, ","))
                If Settings.Dic.dicfiles <> "*" AndAlso Not active.Contains(fn.ToLower) Then
                    Settings.Dic.dicfiles = If(String.IsNullOrEmpty(Settings.Dic.dicfiles), fn, Settings.Dic.dicfiles & "," & fn)
                End If
            End If
            Return fn
        End Using
    End Function

End Class
End Namespace
