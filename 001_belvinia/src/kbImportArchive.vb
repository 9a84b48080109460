Imports System.IO

Namespace belvinia
''' <summary>
''' A zip, 7z or rar archive (ArchiveExtractor). With more than one book file in it, frmArchive
''' lets the user check and order them and choose to combine them. The chosen files are extracted
''' to the temporary folder and read by their own importers: combined, all of them make this
''' project; else the first does and the others wait in the library's queue (frmWrite.OpenQ),
''' one project each.
''' </summary>
Friend Class kbImportArchive
    Inherits kbImport.Importer

    Public Overrides ReadOnly Property id As String
        Get
            Return "archive"
        End Get
    End Property

    Protected Overrides Sub Load(ByVal FileName As String, ByVal p As kbProject)
        Dim arc As New ArchiveExtractor(FileName)
        Dim files As New List(Of String), combine As Boolean = False
        Try
            Dim names() As String = arc.GetFiles
            Dim items As New List(Of ListViewItem)
            For i As Integer = 0 To names.Length - 1
                If kbImport.GetImporter(names(i), False) IsNot Nothing Then items.Add(New ListViewItem(names(i), 0) With {.Tag = i, .Checked = True})
            Next
            If items.Count = 0 Then Throw New InvalidDataException("В архиве нет файлов поддерживаемых форматов.")
            If items.Count > 1 Then
                Using f As New frmArchive
                    f.ListView1.Items.AddRange(items.ToArray)
                    If f.ShowDialog(OwnerForm) <> DialogResult.OK Then Exit Sub
                    items = f.ListView1.Items.Cast(Of ListViewItem).Where(Function(it) it.Checked).ToList
                    combine = f.chkCombine.Checked
                End Using
            End If
            Dim dir As String = Path.Combine(tmpPath, "archive", Guid.NewGuid.ToString("N"))
            For Each it As ListViewItem In items
                Dim target As String = Path.Combine(dir, CStr(it.Tag), Path.GetFileName(it.Text))
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                Using s As Stream = File.Create(target)
                    arc.Extract(CUInt(it.Tag), s)
                End Using
                files.Add(target)
            Next
        Finally
            arc.Close()
        End Try
        ' The book's own title wins over the archive's name.
        p.Info.Name = Nothing
        For i As Integer = 0 To files.Count - 1
            If i > 0 AndAlso Not combine Then
                If Not frmWrite.OpenQ.Contains(files(i)) Then frmWrite.OpenQ.Enqueue(files(i))
                Continue For
            End If
            Dim imp As kbImport.Importer = kbImport.GetImporter(files(i), ShowErrors)
            imp.OwnerForm = OwnerForm
            imp.Import(files(i))
            For Each r As kbProject In imp.Result
                kbProject.Append(p, r)
            Next
        Next
        If String.IsNullOrEmpty(p.Info.Name) Then p.Info.Name = Path.GetFileNameWithoutExtension(FileName)
    End Sub
End Class
End Namespace
