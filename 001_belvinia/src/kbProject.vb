' Holds one book project: metadata and images in Info, the text split into named blocks in Blocks,
' and processing flags in Stat. The project is read from and written to an XML file, plain or
' gzip-compressed, under the Lib folder of the application path. Load tries the current format
' through kbProjectFile and falls back to kbprojectFileOld, and it records failures in Errors and
' IsInvalid instead of throwing. Save picks the compression from the settings, renames or deletes
' the earlier file and keeps the kbLibrary cache keyed by the new path. Combine and Append merge
' projects, renumbering image references, and GetOutFolder builds the output folder from the
' settings pattern.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.IO.Compression

Namespace belvinia
Friend Class kbProject
    Implements ICloneable, IDisposable

    Dim disposedValue As Boolean

    Private _gzip As Boolean = False
    ''' <summary>
    ''' Copies every public field by reflection, calling Clone on values that implement ICloneable.
    ''' As a result Info, Blocks and Stat get their own copies, while other values are assigned as
    ''' they are.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim P As New kbProject
        Dim fi As System.Reflection.FieldInfo
        For Each fi In P.GetType().GetFields()
            Dim o = fi.GetValue(Me)
            If o IsNot Nothing Then
                If o.GetType.GetInterface("ICloneable", True) Is Nothing Then
                    fi.SetValue(P, o)
                Else
                    fi.SetValue(P, o.Clone)
                End If
            End If
        Next
        ' _gzip is private, so GetFields() does not return it and it has to be copied by hand
        ' here.
        P._gzip = Gzip
        Return P
    End Function

    ''' <summary>
    ''' The cleanup runs only once. Dispose() clears the block list and disposes the cover image.
    ''' Note that reading Info.Cover adds an empty image under CoverID if there is none.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Blocks.Clear()
                If Info.Cover IsNot Nothing Then Info.Cover.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Gives e.g. "Book.xml.gz [Author-Title / Series №3]", leaving out the author part or the
    ''' sequence part when they are blank.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder
        sb.Append(IO.Path.GetFileName(FullFileName))
        sb.Append(" [")
        If Not String.IsNullOrWhiteSpace(Info.Author) Then sb.Append(Info.Author + "-")
        sb.Append(Info.Name)
        If Not String.IsNullOrWhiteSpace(Info.Sequence) Then
            sb.Append(" / ")
            sb.Append(Info.Sequence)
            sb.Append(" №")
            sb.Append(Info.SequenceIndex)
        End If
        sb.Append("]")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Возвращает полный путь к файлу проекта в библиотеке (с учетом настроек gzip)
    ''' </summary>
    Public ReadOnly Property FullFileName As String
        Get
            Return GetFullFileName(Gzip)
        End Get
    End Property

    ''' <summary>
    ''' Возвращает полный путь к файлу проекта в библиотеке (с выбором - компрессовать или нет)
    ''' </summary>
    ''' <param name="compress"></param>
    Private Function GetFullFileName(ByVal compress As Boolean) As String
        ' With no file name yet, one is made from Info.Name and forced unique against files
        ' already in Lib. Reading FullFileName can therefore change pFileName.
        If String.IsNullOrEmpty(pFileName) Then GenerateFileName(True)
        Dim fn As String = IO.Path.Combine(kbDataFolder.appPath, "Lib", pFileName)
        If compress Then
            fn &= ".xml.gz"
        Else
            fn &= ".xml"
        End If
        Return fn
    End Function


    ''' <summary>
    ''' Признак упаковки файла проекта (.xml.gz)
    ''' </summary>
    Public Property Gzip As Boolean
        Get
            Return _gzip
        End Get
        Private Set(ByVal value As Boolean)
            _gzip = value
        End Set
    End Property

    ''' <summary>
    ''' Генерирует новое имя файла проекта в библиотеке
    ''' </summary>
    ''' <param name="ForceUnique">Если False - то имя будет генерироваться если только изменилось Info.Name, иначе а в любом случае.</param>
    Friend Sub GenerateFileName(Optional ByVal ForceUnique As Boolean = False)
        ' Rebuilds the base name from Info.Name and searches for a free one only when forced or
        ' when the name changed. If Lib already has "Book.xml", the loop tries "Book(2)", then
        ' "Book(3)", and so on. Existence is checked only with the extension that the current Gzip
        ' value gives.
        Dim OldFileName As String = pFileName
        pFileName = validFileName(Info.Name)
        If ForceUnique OrElse Not String.Equals(OldFileName, pFileName, StringComparison.InvariantCultureIgnoreCase) Then
            Dim i As Integer = 2
            While IO.File.Exists(FullFileName)
                pFileName = validFileName(Info.Name) & "(" & i & ")"
                i += 1
            End While
        End If
    End Sub

    ''' <summary>
    ''' Вернуть массив признаков выделения всех блоков
    ''' </summary>
    Public Function GetSelectedBlocks() As BitArray
        ' Bit i holds the Checked flag of block i, so the array length always equals Blocks.Count.
        Dim RC As New BitArray(Blocks.Count, False)
        For i As Integer = 0 To Blocks.Count - 1
            RC(i) = Blocks(i).Checked
        Next
        Return RC
    End Function


    Public Shared Function LoadProj(ByVal FileName As String, Optional ByVal fullload As Boolean = True) As kbProject
        Return New kbProject(FileName, fullload)
    End Function
    ''' <summary>
    ''' Load stores failures in Errors and IsInvalid, so this constructor returns normally even when
    ''' the file cannot be read.
    ''' </summary>
    Public Sub New(ByVal FileName As String, Optional ByVal fullload As Boolean = True)
        Load(FileName, fullload)
    End Sub
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Metadata of the book: title, author, series and its index, dates, source file, and a keyed
    ''' set of images, one of which is the cover.
    ''' </summary>
    Public Class kbprojectInfo
        Implements ICloneable

        Public Name As String
        Public Sequence As String
        Public Author As String
        Public SequenceIndex As Integer

        Public Created As DateTime
        Public Modified As DateTime

        Public SourceFile As String

#Region "Обложка"
        ''' <summary>
        ''' Created on first access, so Images never returns Nothing.
        ''' </summary>
        Private _Images As Dictionary(Of String, MemoryImage)
        Public ReadOnly Property Images As Dictionary(Of String, MemoryImage)
            Get
                If _Images Is Nothing Then _Images = New Dictionary(Of String, MemoryImage)
                Return Me._Images
            End Get
        End Property
        Private _CoverID As String = "cover"
        Public Property CoverID As String
            Get
                Return Me._CoverID
            End Get
            Set(value As String)
                _CoverID = value
            End Set
        End Property

        ''' <summary>
        ''' If no image is stored under CoverID, reading this property adds an empty MemoryImage
        ''' under that key, so even a read changes Images.
        ''' </summary>
        Public Property Cover As MemoryImage
            Get
                Dim res As MemoryImage = Nothing
                If Images.TryGetValue(CoverID, res) Then
                    Return res
                Else
                    res = New MemoryImage
                    Images.Add(CoverID, res)
                    Return res
                End If
            End Get
            Set(value As MemoryImage)
                Images.AddOrSet(CoverID, value)
            End Set
        End Property
#End Region

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim KBI As New kbProject.kbprojectInfo
            KBI.Author = Author
            KBI.Name = Name
            KBI.Sequence = Sequence
            KBI.SequenceIndex = SequenceIndex
            KBI.Created = Created
            KBI.Modified = Modified
            KBI.SourceFile = SourceFile
            KBI.CoverID = CoverID
            ' The copy gets its own dictionary, but the MemoryImage objects in it are the same
            ' instances as in the source, so disposing an image in one affects both.
            If _Images IsNot Nothing Then
                For Each kvp In Me._Images
                    KBI.Images.Add(kvp.Key, kvp.Value)
                Next
            End If
            Return KBI
        End Function
    End Class

    Public Class kbProjectStatus
        Implements ICloneable
        Public Ready As Boolean
        Public dialAnFlag As Boolean
        Public dictFlag As Boolean
        Public dictNum As Boolean
        Public DictNumR As Boolean
        Public BiLang As Boolean
        Public DictHash As String

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim S As New kbProject.kbProjectStatus
            With S
                .dialAnFlag = dialAnFlag
                .dictFlag = dictFlag
                .dictNum = dictNum
                .DictNumR = DictNumR
                .Ready = Ready
                .BiLang = BiLang
                .DictHash = DictHash
            End With
            Return S
        End Function
    End Class

    Public Class kbProjectBlock
        Implements ICloneable
        Public Text As String
        Public Name As String
        Public SubIndex As Integer
        Public SubCount As Integer
        Public SplitPattern As String
        Public Checked As Boolean = True
        Public Prompt As New TextProcessing.Prompt

        ''' <summary>
        ''' Prompt is cloned, while the other values are copied by assignment. TextD and PromptT
        ''' stay unset in the copy.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim T As New kbProject.kbProjectBlock
            T.Name = Name
            T.SubIndex = SubIndex
            T.Text = Text
            T.SubCount = SubCount
            T.SplitPattern = SplitPattern
            T.Checked = Checked
            T.Status = Status
            If Prompt IsNot Nothing Then T.Prompt = Prompt.Clone
            Return T
        End Function

        ''' <summary>
        ''' Needs Text to be set, otherwise this throws. Size returns 0 for a missing Text.
        ''' </summary>
        Public ReadOnly Property SourceLength As Integer
            Get
                Return Text.Length
            End Get
        End Property

        Public Sub New()
        End Sub
        Public Sub New(Name As String)
            Me.Name = Name
        End Sub
        Public Sub New(Name As String, Text As String)
            Me.Name = Name
            Me.Text = Text
        End Sub

        ''' <summary>
        ''' Возвращает размер блока в символах.
        ''' </summary>
        Public ReadOnly Property Size As Long
            Get
                If Text Is Nothing Then Return 0
                Return Text.Length
            End Get
        End Property

        Public Status As Integer
        ''' <summary>
        ''' The block's text after the older dictionary pass (DicProcessor_multithreaded); the
        ''' current processing keeps its result in Prompt.
        ''' </summary>
        Public TextD As String
        ''' <summary>
        ''' The block's prompt in the older node format, as the older preparation (kbTextProcessor)
        ''' builds it.
        ''' </summary>
        Public PromptT As kbTTS.TTSprompt

    End Class

    Public Class kbProjectBlockList
        Inherits List(Of kbProjectBlock)
        Implements ICloneable
        ''' <summary>
        ''' Each block is cloned, so the new list shares no block objects with this one.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim T As New kbProject.kbProjectBlockList
            For Each B In Me
                T.Add(B.Clone)
            Next
            Return T
        End Function

        Public Overloads Sub Add(ByVal Name As String, ByVal Text As String)
            Add(New kbProjectBlock(Name, Text))
        End Sub

        Public Overloads Sub Add(ByVal Name As String)
            Add(New kbProjectBlock(Name))
        End Sub

        ''' <summary>
        ''' Возвращает объщий размер текстовой информации в каждом из блоков в символах.
        ''' </summary>
        Public ReadOnly Property TextLength As Integer
            Get
                ' Every block must have a non-null Text, or this throws.
                Dim RC As Integer
                For i As Integer = 0 To Me.Count - 1
                    RC += Me(i).Text.Length
                Next
                Return RC
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                ' Joins the block texts and adds a line break after any block that does not
                ' already end in CRLF. For example, "a" and "b\r\n" give "a", a newline, then
                ' "b\r\n".
                Dim RC As New StringBuilder
                For i As Integer = 0 To Me.Count - 1
                    RC.Append(Me(i).Text)
                    If Not Me(i).Text.EndsWith(vbCrLf) Then RC.AppendLine()
                Next
                Return RC.ToString
            End Get
        End Property

        ''' <summary>
        ''' Количество уже обработынных блоков.
        ''' </summary>
        Public ReadOnly Property BlocksComplete As Integer
            Get
                ' Any block with a non-zero Status counts as done.
                Dim RC As Integer = 0
                For i As Integer = 0 To Me.Count - 1
                    If Me(i).Status <> 0 Then RC += 1
                Next
                Return RC
            End Get
        End Property

    End Class

    Public Info As New kbprojectInfo
    Public Blocks As New kbProjectBlockList
    Public Stat As New kbProjectStatus
    ''' <summary>
    ''' Base name of the file in Lib, without the folder and without ".xml" or ".xml.gz".
    ''' </summary>
    Public pFileName As String
    Public pProjSize As Long
    Public pStartBlock As Long
    Public pEndBlock As Long
    Public pStatus As Integer

    Public BookMark As Integer
    Public lIndex As Integer

    Public Progress As Single

    Public Enum ProjectStatus
        Init
        Ready
        ToPrepare
        Preparing
        ToWrite
        Writing
    End Enum

    Public status As ProjectStatus
    Public OutputFolder As String
    ''' <summary>
    ''' An explicit OutputFolder wins. Otherwise the folder pattern from the settings is filled in
    ''' by a tag replacer, cleaned, transliterated if that is enabled, and placed under the output
    ''' root from the settings.
    ''' </summary>
    Friend ReadOnly Property GetOutFolder(Optional ByVal TR As kbTagReplacer = Nothing) As String
        Get
            If String.IsNullOrEmpty(OutputFolder) Then
                If TR Is Nothing Then TR = New kbTagReplacer(Me, 0, New kbTextToSpeech.kbTTSFMT(16000, 16, 1), SettingsContainer.Settings.Write.Translit)
                ' File-related tags are cleared so the pattern gives only a folder. This also
                ' changes a tag replacer passed in by the caller.
                TR.FileName = ""
                TR.ThumbnailFilename = ""
                Dim [OF] As String = validPath(TR.ReplaceTags(SettingsContainer.Settings.Write.FolderPattern, False))
                If SettingsContainer.Settings.Write.Translit Then
                    [OF] = Translit([OF])
                End If
                ' Colons are replaced before joining with the root, so a drive letter in the root
                ' folder keeps its colon.
                [OF] = [OF].Replace(":", "_")
                [OF] = IO.Path.Combine(SettingsContainer.Settings.Write.OutputFolder, [OF])
                ' экранируем "нулевые" папки
                [OF] = [OF].Replace("\.", "\")
                [OF] = [OF].Replace("\-", "\")
                [OF] = [OF].Replace("\_", "\")
                [OF] = [OF].Replace("\   \", "\")
                [OF] = [OF].Replace("\  \", "\")
                [OF] = [OF].Replace("\ \", "\")
                ' Path segments are cleaned of a leading dot, dash or underscore, and segments of
                ' one to three spaces are dropped, then runs of backslashes collapse. For example,
                ' "D:\Out\_\.Title" becomes "D:\Out\\Title" and then "D:\Out\Title".
                [OF] = Regex.Replace([OF], "\\+", "\")
                Return [OF]
            Else
                Return OutputFolder
            End If
        End Get
    End Property

    ''' <summary>
    ''' The output folder of this project as GetOutFolder gives it with this tag replacer.
    ''' </summary>
    Default Friend ReadOnly Property Item(ByVal TR As kbTagReplacer) As String
        Get
            Return GetOutFolder(TR)
        End Get
    End Property
    ''' <summary>
    ''' The folder the output pattern gives for this project, whether or not OutputFolder is set.
    ''' </summary>
    Friend ReadOnly Property DefaultOutput As String
        Get
            ' OutputFolder is cleared for a moment so GetOutFolder takes the pattern branch.
            ' Finally puts the value back even if that throws. The lock keeps concurrent
            ' DefaultOutput calls from seeing each other's cleared value.
            SyncLock Me
                Dim own As String = OutputFolder
                OutputFolder = Nothing
                Try
                    Return GetOutFolder()
                Finally
                    OutputFolder = own
                End Try
            End SyncLock
        End Get
    End Property
    Friend Function GetProjOutputName() As String
        Return GetOutFolder()
    End Function

    Friend Property IsInvalid As Boolean = False
    Friend Property Errors As New List(Of Exception)

    ''' <summary>
    ''' Splits text at "#{name}" markers that sit on one line, with an optional CRLF on either side.
    ''' The blocks list is cleared and refilled, so it must not be Nothing. Blocks that are empty or
    ''' only whitespace are dropped.
    ''' </summary>
    Friend Shared Sub SplitStringToBlocks(ByVal S As String, ByRef blocks As kbProjectBlockList, Optional ByVal defName As String = "Блок 1")
        Dim MC As MatchCollection = Regex.Matches(S, "(\r\n)?#\{(.+?)\}(\r\n)?")
        'if block name enclosed with crlf, then one crlf would be companed with block text
        blocks.Clear()
        If MC.Count > 0 Then
            ' Text before the first marker becomes a block named defName. This block is not given
            ' a trailing CRLF.
            If MC(0).Index > 0 Then
                Dim s1 As String = S.Substring(0, MC(0).Index)
                If Not String.IsNullOrWhiteSpace(s1) Then blocks.Add(defName, s1)
            End If
            For i As Integer = 0 To MC.Count - 1
                Dim Name As String = MC(i).Groups(2).Value
                Dim l As Integer
                If i < MC.Count - 1 Then
                    l = MC(i + 1).Index - MC(i).Index - MC(i).Length
                Else
                    l = S.Length - MC(i).Index - MC(i).Length
                End If
                ' The CRLF after a marker is part of the match, so it is moved to the end of the
                ' block's text. The CRLF before the next marker is left out. For
                ' "\r\n#{A}\r\nText\r\n#{B}…", block A gets "Text\r\n".
                Dim s1 As String = S.Substring(MC(i).Index + MC(i).Length, l) & MC(i).Groups(3).Value
                If Not String.IsNullOrWhiteSpace(s1) Then
                    If Not s1.EndsWith(vbCrLf) Then
                        s1 &= vbCrLf
                    End If
                    blocks.Add(Name, s1)
                End If
            Next
        Else
            ' With no markers, the whole string becomes one block, even when it is empty.
            blocks.Add(defName, S)
        End If
        For Each B In blocks
            B.SubIndex = 0
        Next
    End Sub
#Region "methods"
    Friend Shared Function Combine(ByVal projects As IEnumerable(Of kbProject)) As kbProject
        ' Returns Nothing for an empty sequence. Otherwise it appends each project in order to a
        ' new empty project. Count enumerates the sequence once before the loop enumerates it
        ' again.
        If projects.Count = 0 Then Return Nothing
        Dim iter As Generic.IEnumerator(Of kbProject) = projects.GetEnumerator
        Dim P As New kbProject()
        While iter.MoveNext
            kbProject.Append(P, iter.Current)
        End While
        Return P
    End Function
    Friend Shared Function Combine(ByVal projectA As kbProject, ByVal ProjectB As kbProject) As kbProject
        ' Only projectA is cloned. The blocks of ProjectB are changed and moved by Append, as
        ' described there.
        Dim RC As kbProject = projectA.Clone
        kbProject.Append(RC, ProjectB)
        Return RC
    End Function
    Friend Shared Sub Append(ByRef projectA As kbProject, ByVal ProjectB As kbProject)
        ' ByRef parameters cannot be used inside a lambda in VB, so the lambda below uses this
        ' local copy.
        Dim target As kbProject = projectA
        For Each B In ProjectB.Blocks
            ' Image references in B's blocks are shifted by the number of images A has before B's
            ' images are added. With 2 images in A, "<img>0</img>" becomes "<img>2</img>". The
            ' block objects themselves are changed and added to A, so both projects share them.
            B.Text = Regex.Replace(B.Text, "<img>(\d+)</img>", _
                                         Function(m As Match)
                                             Return String.Format("<img>{0}</img>", Val(m.Groups(1).Value) + target.Info.Images.Count)
                                         End Function)
            projectA.Blocks.Add(B)
        Next
        ' Last throws if projectA still has no blocks at this point.
        If Not projectA.Blocks.Last.Text.EndsWith(vbCrLf) Then
            projectA.Blocks.Last.Text &= vbCrLf
        End If
        If String.IsNullOrEmpty(projectA.Info.Name) Then projectA.Info.Name = ProjectB.Info.Name
        If String.IsNullOrWhiteSpace(projectA.Info.Author) Then projectA.Info.Author = ProjectB.Info.Author
        If String.IsNullOrWhiteSpace(projectA.Info.Sequence) Then projectA.Info.Sequence = ProjectB.Info.Sequence
        If projectA.Info.SequenceIndex <= 0 Then projectA.Info.SequenceIndex = ProjectB.Info.SequenceIndex
        Dim coverA As MemoryImage = Nothing
        ' B's cover is taken only when A has no non-empty image under its CoverID and B's cover is
        ' non-empty. Reading ProjectB.Info.Cover may add an empty cover entry to B.
        Dim takeCover As Boolean = Not (projectA.Info.Images.TryGetValue(projectA.Info.CoverID, coverA) AndAlso Not coverA.IsEmpty) AndAlso Not ProjectB.Info.Cover.IsEmpty
        Dim coverKey As String = Nothing
        For Each kvp In ProjectB.Info.Images
            If Not kvp.Value.IsEmpty Then
                Dim nKey As String = kvp.Key
                Dim i As Integer = 1
                ' A key clash gets a number prefix: "cover" becomes "2cover", then "3cover", until
                ' the key is free. Empty images are not copied.
                While projectA.Info.Images.ContainsKey(nKey)
                    i += 1
                    nKey = i & kvp.Key
                End While
                projectA.Info.Images.Add(nKey, kvp.Value)
                If kvp.Key = ProjectB.Info.CoverID Then coverKey = nKey
            End If
        Next
        If takeCover AndAlso coverKey IsNot Nothing Then
            projectA.Info.CoverID = coverKey
        End If
    End Sub
#End Region

#Region "Load/Save"
    Public Function GetXML() As XmlDocument
        Dim doc As New XmlDocument()
        Dim ms As New IO.MemoryStream()
        kbProjectFile.Save(Me, ms)
        ' The stream has to be rewound after writing, otherwise doc.Load would start at its end.
        ms.Seek(0, IO.SeekOrigin.Begin)
        doc.Load(ms)
        ms.Dispose()
        Return doc
    End Function
    ''' <summary>
    ''' Сохраняет Проект в библиотеку programs\Lib
    ''' </summary>
    Public Function Save() As String
        Dim oldProjCache As kbProject = Nothing
        Dim fn As String = FullFileName
        ' A cached copy of this project is stored under a path that includes its extension. When
        ' the compression setting changes, the entry is moved to the key its new FullFileName
        ' gives.
        If kbLibrary.Libb.TryGetValue(fn, oldProjCache) AndAlso oldProjCache.Gzip <> SettingsContainer.Settings.CompressText Then
            oldProjCache.Gzip = SettingsContainer.Settings.CompressText
            kbLibrary.Libb.Remove(fn)
            kbLibrary.Libb.Add(oldProjCache.FullFileName, oldProjCache)
        End If
        ' Если предыдущий файл проекта - в другой кодировке - удалим его из библиотеки, 
        If Not String.Equals(fn, GetFullFileName(SettingsContainer.Settings.CompressText)) AndAlso IO.File.Exists(fn) Then IO.File.Delete(fn)

        ' From here on, FullFileName uses the extension for the current compression setting, and
        ' the file with the other extension was removed just above.
        Me.Gzip = SettingsContainer.Settings.CompressText
        fn = FullFileName

        Info.Modified = Now
        If Info.Created = Nothing Then Info.Created = Info.Modified
        Dim fs As IO.FileStream
        ' Closing the GZipStream before fs writes out the rest of the compressed data.
        If Gzip Then
            fs = New IO.FileStream(fn, IO.FileMode.Create)
            Dim s As GZipStream = New GZipStream(fs, CompressionMode.Compress)
            kbProjectFile.Save(Me, s)
            s.Close()
        Else
            fs = New IO.FileStream(fn, IO.FileMode.Create)
            kbProjectFile.Save(Me, fs)
        End If
        fs.Close()
        Return fn
    End Function

    Private Function GetpFileName(ByVal fn As String) As String
        ' "C:\x\Book.xml.gz" gives "Book" and "Book.xml" gives "Book". The ".xml.gz" check ignores
        ' case.
        If fn.ToLower.EndsWith(".xml.gz") Then
            Return IO.Path.GetFileNameWithoutExtension(IO.Path.GetFileNameWithoutExtension(fn))
        End If
        Return IO.Path.GetFileNameWithoutExtension(fn)
    End Function

    Public Function Load(ByVal pFile As String, Optional ByVal fullload As Boolean = True) As Boolean
        ' Only the base name is kept. After loading, FullFileName points into Lib, whatever folder
        ' pFile was in.
        pFileName = GetpFileName(pFile)
        Dim fS As IO.FileStream = Nothing
        Dim RC As Boolean
        Try
            fS = New IO.FileStream(pFile, IO.FileMode.Open)
            Dim S As IO.Stream
            ' Compression is decided by the ".gz" extension alone, and Gzip is set to match.
            If IO.Path.GetExtension(pFile).ToLower = ".gz" Then ' is gz
                Gzip = True
                S = New GZipStream(fS, CompressionMode.Decompress)
            Else
                Gzip = False
                S = fS
            End If
            RC = kbProjectFile.Load(Me, S, fullload)
            If Not RC Then
                ' The retry in the older format starts again from the beginning of the file. A
                ' compressed file needs a new decompressor, because the first one has already read
                ' past the start.
                fS.Seek(0, IO.SeekOrigin.Begin)
                If Gzip Then S = New GZipStream(fS, CompressionMode.Decompress)
                RC = kbprojectFileOld.Load(Me, S, fullload)
                ' A success in the older format clears Errors, so entries collected before that
                ' point are dropped.
                If RC Then Errors.Clear()
            End If
        Catch ex As Exception
            Errors.Add(ex)
            RC = False
        End Try
        If fS IsNot Nothing Then fS.Close()
        ' проверим дату создания
        If RC Then
            ' Dates missing from the file are taken from the file system.
            If Info.Created = Nothing Then Info.Created = IO.File.GetCreationTime(pFile)
            If Info.Modified = Nothing Then Info.Modified = IO.File.GetLastWriteTime(pFile)
        Else
            ' On failure, Name falls back to the file name and empty Author and Sequence become
            ' "", so display code still has values.
            If String.IsNullOrEmpty(Info.Name) Then Info.Name = IO.Path.GetFileName(pFile)
            If String.IsNullOrEmpty(Info.Author) Then Info.Author = ""
            If String.IsNullOrEmpty(Info.Sequence) Then Info.Sequence = ""
        End If
        ' Callers can check IsInvalid and Errors later instead of this return value.
        IsInvalid = Not RC
        Return RC
    End Function
#End Region

End Class
End Namespace
