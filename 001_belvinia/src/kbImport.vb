Imports System.IO
Imports System.Text

Namespace belvinia
''' <summary>
''' Picks the importer for a book file by its extension and lists the formats the import form
''' and the library accept. Plain text (.txt), FictionBook (.fb2), HTML (.htm, .html) and the
''' book files in archives (.zip, .7z, .rar) are read here; projects (.xml, .xml.gz) are listed
''' too but have no importer, since the import form loads them itself.
''' </summary>
Friend Class kbImport
    ''' <summary>
    ''' One import: Import reads a file into one or more projects in Result. With ShowErrors a
    ''' file that cannot be read is reported to the user over OwnerForm; Result then stays empty.
    ''' </summary>
    Friend MustInherit Class Importer
        Public OwnerForm As Form
        Public ReadOnly Result As New List(Of kbProject)
        Friend ShowErrors As Boolean
        Public MustOverride ReadOnly Property id As String

        Public Sub Import(ByVal FileName As String)
            Result.Clear()
            Try
                Dim p As New kbProject
                p.Info.Name = Path.GetFileNameWithoutExtension(FileName)
                p.Info.SourceFile = FileName
                p.Info.Created = Now
                p.Info.Modified = Now
                Load(FileName, p)
                ' A file with no text makes no project (frmImport.ImportSuccess needs a block).
                If p.Blocks.Count > 0 AndAlso String.IsNullOrWhiteSpace(p.Blocks.Text) Then Throw New InvalidDataException("В файле нет текста.")
                Result.Add(p)
            Catch ex As Exception
                If ShowErrors Then MessageBox.Show(OwnerForm, String.Format("Не удалось импортировать файл ""{0}"":{1}{2}", FileName, vbCrLf, ex.Message), "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        Protected MustOverride Sub Load(ByVal FileName As String, ByVal p As kbProject)

        ''' <summary>
        ''' Reads a text file in the encoding its byte order mark names, else UTF-8 when the bytes
        ''' are valid UTF-8, else Windows-1251.
        ''' </summary>
        Protected Shared Function ReadText(ByVal FileName As String) As String
            Dim data() As Byte = File.ReadAllBytes(FileName)
            Using r As New StreamReader(New MemoryStream(data), New UTF8Encoding(False, True), True)
                Try
                    Return r.ReadToEnd
                Catch ex As DecoderFallbackException
                End Try
            End Using
            Return Encoding.GetEncoding(1251).GetString(data)
        End Function
    End Class

    Private Class Format
        Public Ext() As String
        Public Description As String
        Public Create As Func(Of Importer)
    End Class

    Private Shared ReadOnly Formats() As Format = {
        New Format With {.Ext = {".txt"}, .Description = "Текст", .Create = Function() New kbImportTXT},
        New Format With {.Ext = {".fb2"}, .Description = "FictionBook", .Create = Function() New kbImportFB2},
        New Format With {.Ext = {".htm", ".html"}, .Description = "HTML", .Create = Function() New kbImportHTML},
        New Format With {.Ext = {".zip", ".7z", ".rar"}, .Description = "Архив", .Create = Function() New kbImportArchive},
        New Format With {.Ext = {".xml", ".gz"}, .Description = "Проект BelviNia", .Create = Nothing}}

    ''' <summary>
    ''' The importer for the file's extension, or Nothing when there is none (projects included).
    ''' </summary>
    Public Shared Function GetImporter(ByVal FileName As String, ByVal ShowErrors As Boolean) As Importer
        Dim ext As String = Path.GetExtension(FileName).ToLower
        For Each f As Format In Formats
            If f.Create IsNot Nothing AndAlso f.Ext.Contains(ext) Then
                Dim imp As Importer = f.Create()
                imp.ShowErrors = ShowErrors
                Return imp
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Every accepted extension in lower case with its dot.
    ''' </summary>
    Public Shared ReadOnly Property SupportedFormatExtensions As String()
        Get
            Return Formats.SelectMany(Function(f) f.Ext).ToArray
        End Get
    End Property

    ''' <summary>
    ''' The filter of the open file dialog: all accepted files first, then each format.
    ''' </summary>
    Public Shared ReadOnly Property SupportedFormatDialogMask As String
        Get
            Dim mask = Function(f As Format) String.Join(";", f.Ext.Select(Function(e) If(e = ".gz", "*.xml.gz", "*" & e)))
            Dim all As String = String.Join(";", Formats.Select(mask))
            Return "Все поддерживаемые файлы|" & all & "|" & String.Join("|", Formats.Select(Function(f) f.Description & " (" & mask(f) & ")|" & mask(f)))
        End Get
    End Property
End Class
End Namespace
