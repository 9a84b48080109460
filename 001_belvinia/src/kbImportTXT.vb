Namespace belvinia
''' <summary>
''' A plain text file: its text becomes the project's text. Lines "#{Name}" start new blocks, as
''' in the import form's edit mode; chapters are found later by the import form.
''' </summary>
Friend Class kbImportTXT
    Inherits kbImport.Importer

    Public Overrides ReadOnly Property id As String
        Get
            Return "txt"
        End Get
    End Property

    Protected Overrides Sub Load(ByVal FileName As String, ByVal p As kbProject)
        Dim t As String = ReadText(FileName).Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, vbCrLf)
        kbProject.SplitStringToBlocks(t, p.Blocks)
    End Sub
End Class
End Namespace
