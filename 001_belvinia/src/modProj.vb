' Holds a project made of named text blocks plus title, author, sequence and cover data, and
' writes and reads it as XML. saveProj builds the document as a tree and saveProj2 writes the text
' by hand with a default namespace. Either one can gzip the output, and both name the file under
' appPath\Lib. LoadProj detects which layout a file uses through CheckIfOld, parses it, and turns
' any failure into a placeholder project. The remaining helpers clean file names and paths, make
' JPEG thumbnails, escape XML text and transliterate Cyrillic letters.
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.IO.Compression
Imports System.Xml

Namespace belvinia
Module modProj

    ''' <summary>
    ''' The project object passed to the savers and returned by LoadProj; its public fields are what
    ''' Clone copies and what the XML files hold.
    ''' </summary>
    Public Class projTp
        Implements IDisposable, ICloneable

        ''' <summary>
        ''' Path the project was loaded from; the savers reuse only its base name, without
        ''' extensions, and always write into the Lib folder.
        ''' </summary>
        Public FullFilename As String
        ''' <summary>
        ''' Set by LoadProj from a .gz extension and updated by each save, so a project saved
        ''' compressed keeps being saved compressed.
        ''' </summary>
        Public Compress As Boolean = False
        Public Info As New pInfoTp
        Public Blocks As New pBlocksList
        Public Stat As New statTp

        ''' <summary>
        ''' Base file name used by the savers when FullFilename gives no name.
        ''' </summary>
        Public pFileName As String
        ''' <summary>
        ''' Sum of the block text lengths, filled by LoadProj; it is 0 when blocks were loaded
        ''' without text.
        ''' </summary>
        Public pProjSize As Long
        ''' <summary>
        ''' pStartBlock and pEndBlock round-trip through the startblock and endblock elements.
        ''' </summary>
        Public pStartBlock As Long
        Public pEndBlock As Long
        Public pStatus As Integer

        ''' <summary>
        ''' BookMark is saved and loaded; lIndex, Progress, status and pStatus are written by
        ''' neither saver, so they live only in memory and in clones.
        ''' </summary>
        Public BookMark As Integer
        Public lIndex As Integer
        Public Progress As Integer
        Public status As Integer

        ''' <summary>
        ''' Boolean project flags, saved as the text "True" or "False" and converted back to Boolean
        ''' on load.
        ''' </summary>
        Public Class statTp
            Implements ICloneable

            Public Ready As Boolean
            Public dialAnFlag As Boolean
            Public dictFlag As Boolean
            Public dictNum As Boolean
            Public DictNumR As Boolean

            ''' <summary>
            ''' Copies all five flags, so the clone shares no state with the original.
            ''' </summary>
            Public Function Clone() As Object Implements ICloneable.Clone
                Dim r As New statTp
                r.dialAnFlag = Me.dialAnFlag
                r.dictFlag = Me.dictFlag
                r.dictNum = Me.dictNum
                r.DictNumR = Me.DictNumR
                r.Ready = Me.Ready
                Return r
            End Function
        End Class

        ''' <summary>
        ''' One text block: Name is its title, Text its plain content, and TextD the cache markup
        ''' stored beside it.
        ''' </summary>
        Public Class pblockTp
            Implements ICloneable


            Public Text As String
            ''' <summary>
            ''' Holds the whole blockcache element as XML text after a full load; saveProj parses it
            ''' back into nodes and saveProj2 writes it out unchanged.
            ''' </summary>
            Public TextD As String
            Public Type As Integer
            Public Name As String
            Public subName As String
            ''' <summary>
            ''' Integer status; any nonzero value counts as complete in BlocksComplete, and a
            ''' missing status element loads as "0".
            ''' </summary>
            Public Status As Integer
            Public Function Clone() As Object Implements ICloneable.Clone
                Dim r As New pblockTp
                r.Name = Me.Name
                r.subName = Me.subName
                r.Text = Me.Text
                r.TextD = Me.TextD
                r.Type = Me.Type
                r.Status = Me.Status
                Return r
            End Function
            ''' <summary>
            ''' Reads Text directly, so Text must be set; Size is the variant that returns 0 when it
            ''' is not.
            ''' </summary>
            Public ReadOnly Property SourceLength() As Integer
                Get
                    Return Text.Length
                End Get
            End Property
            Public Sub New()
            End Sub
            Public Sub New(ByVal Name As String)
                Me.Name = Name
            End Sub
            Public Sub New(ByVal Name As String, ByVal Text As String)
                Me.Name = Name
                Me.Text = Text
            End Sub
            ''' <summary>
            ''' Used by LoadProj to total pProjSize; a block loaded with fullload False has no Text
            ''' and counts 0.
            ''' </summary>
            Public ReadOnly Property Size() As Long
                Get
                    If Me.Text Is Nothing Then
                        Return 0
                    Else
                        Return Me.Text.Length
                    End If
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Block list with name-based Add overloads, a joined text view and a completion count.
        ''' </summary>
        Public Class pBlocksList
            Inherits List(Of pblockTp)
            Implements ICloneable


            ''' <summary>
            ''' Deep copy: each block is cloned, so edits to the clone's blocks do not reach the
            ''' original list.
            ''' </summary>
            Public Function Clone() As Object Implements ICloneable.Clone
                Dim r As New pBlocksList
                For Each obj In Me
                    r.Add(obj.Clone)
                Next
                Return r
            End Function

            Public Overloads Sub Add(ByVal Name As String, ByVal Text As String)
                MyBase.Add(New pblockTp(Name, Text))
            End Sub
            Public Overloads Sub Add(ByVal Name As String)
                MyBase.Add(New pblockTp(Name))
            End Sub
            ''' <summary>
            ''' Joins the block texts with no separator; for blocks "ab" and "cd" the result is
            ''' "abcd".
            ''' </summary>
            Public ReadOnly Property Text() As String
                Get
                    Dim r As New System.Text.StringBuilder
                    For i = 0 To Me.Count - 1
                        r.Append(Me.Item(i).Text)
                    Next
                    Return r.ToString
                End Get
            End Property
            ''' <summary>
            ''' Counts blocks whose Integer Status converts to True, that is any value other than 0;
            ''' statuses 0, 1 and 2 give a count of 2.
            ''' </summary>
            Public ReadOnly Property BlocksComplete() As Integer
                Get
                    Dim r As Integer = 0
                    For i = 0 To Me.Count - 1
                        If Me.Item(i).Status Then r += 1
                    Next
                    Return r
                End Get
            End Property

        End Class


        ''' <summary>
        ''' Descriptive data; saved as title, author, sequence, sequenceindex and cover elements.
        ''' </summary>
        Public Class pInfoTp
            Implements ICloneable


            Public Name As String
            Public Cover As Drawing.Image
            Public Sequence As String
            Public Author As String
            Public SequenceIndex As Integer

            Public Function Clone() As Object Implements ICloneable.Clone
                Dim r As New pInfoTp
                r.Author = Me.Author
                r.Name = Me.Name
                r.Sequence = Me.Sequence
                r.SequenceIndex = Me.SequenceIndex
                ' The cover is copied with Image.Clone, so the clone owns a separate image.
                If Me.Cover IsNot Nothing Then r.Cover = CType(Me.Cover.Clone, Drawing.Image)
                Return r
            End Function
        End Class

        Public Sub New()
        End Sub

#Region " IDisposable Support "
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Only Blocks is released; disposedValue makes repeated calls do nothing further.
            If Not Me.disposedValue Then
                If disposing Then
                    ' Clearing Blocks drops the references to the block texts; the object itself
                    ' stays usable but empty.
                    Me.Blocks.Clear()
                End If
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

        ''' <summary>
        ''' Reflection copy over the public fields of projTp. A value implementing ICloneable is
        ''' replaced by its own Clone: Info, Blocks and Stat get deep copies and strings return
        ''' themselves. Anything else, such as numbers and Booleans, is assigned directly. Private
        ''' disposedValue is not a public field, so a clone starts undisposed. Null fields keep the
        ''' defaults from New.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim r As New projTp
            For Each fld In r.GetType.GetFields
                Dim val = fld.GetValue(Me)
                If val IsNot Nothing Then
                    ' The interface lookup ignores case; val.Clone is a late-bound call and relies
                    ' on Option Strict being off.
                    If val.GetType.GetInterface("ICloneable", True) Is Nothing Then
                        fld.SetValue(r, val)
                    Else
                        fld.SetValue(r, val.Clone)
                    End If
                End If
            Next
            Return r
        End Function
    End Class

    ''' <summary>
    ''' Turns a title into a usable file name. For "a*b:c,,d." the asterisk becomes "+", ":" and ","
    ''' become "_", runs of "_" collapse to one, and the trailing dot is dropped, giving "a+b_c_d".
    ''' Null or empty input gives "".
    ''' </summary>
    Public Function validFileName(ByVal fn As String) As String
        If String.IsNullOrEmpty(fn) Then Return ""
        ' The asterisk is mapped to "+" before the invalid-character pass, which would otherwise
        ' turn it into "_".
        fn = fn.Replace("*"c, "+"c)
        For Each c In System.IO.Path.GetInvalidFileNameChars()
            fn = fn.Replace(c, "_"c)
        Next
        For Each c In System.IO.Path.GetInvalidPathChars()
            fn = fn.Replace(c, "_"c)
        Next
        fn = fn.Replace(","c, "_"c)
        ' Collapses runs produced by the replacements, so "a::b" becomes "a_b" rather than "a__b".
        fn = Text.RegularExpressions.Regex.Replace(fn, "_+", "_"c)

        ' A single Substring already leaves at most 240 characters, so the loop runs once at most.
        Do While fn.Length > 240
            fn = fn.Substring(0, 240)
        Loop

        ' Trailing dots are removed one at a time, but a name that is just "." is kept because of
        ' the Length > 1 test.
        Do While fn.Length > 1 AndAlso fn.EndsWith(".")
            fn = fn.Substring(0, fn.Length - 1)
        Loop

        Return fn
    End Function

    ''' <summary>
    ''' Cleans a whole path while keeping its structure. A leading drive such as "C:\" or a "\\"
    ''' prefix is set aside so its colon and slashes survive. Then each part is cleaned like a file
    ''' name and cut to 240 characters. "C:\dir:x\\\file*" becomes "C:\dir_x\file+".
    ''' </summary>
    Public Function validPath(ByVal fn As String) As String
        If String.IsNullOrEmpty(fn) Then Return ""
        Dim drv As String = ""
        ' The regex is case-sensitive, so the range A-z is what admits both upper and lower drive
        ' letters.
        If Text.RegularExpressions.Regex.IsMatch(fn, "^[A-z]:\\") Then
            drv = fn.Substring(0, 3)
            fn = fn.Substring(3)
        ElseIf fn.StartsWith("\\") Then
            drv = "\\"
            fn = fn.Substring(2)
        End If
        ' Colons are replaced explicitly because the drive colon was already removed above.
        fn = fn.Replace(":"c, "_"c)
        fn = fn.Replace("*"c, "+"c)
        For Each c In System.IO.Path.GetInvalidFileNameChars()
            ' Backslash is skipped here because it separates the parts of the path that is being
            ' kept.
            If c <> "\"c Then
                fn = fn.Replace(c, "_"c)
            End If
        Next
        For Each c In System.IO.Path.GetInvalidPathChars()
            fn = fn.Replace(c, "_"c)
        Next
        fn = Text.RegularExpressions.Regex.Replace(fn, "_+", "_"c)
        ' Repeated separators collapse to one, so empty parts do not reach the per-part length
        ' check.
        fn = Text.RegularExpressions.Regex.Replace(fn, "\\+", "\"c)
        Dim s() As String = Split(fn, "\")
        For i = 0 To s.Length - 1
            ' Each part is limited separately; the total path length is not capped.
            If s(i).Length > 240 Then s(i) = s(i).Substring(0, 240)
        Next
        fn = Join(s, "\")
        Return drv & fn
    End Function


    ''' <summary>
    ''' Builds the project as an XmlDocument without a namespace, the layout CheckIfOld reports as
    ''' False. It writes it to appPath\Lib\&lt;name&gt;.xml, or to .xml.gz when compressing, and
    ''' returns the full path written. proj.Compress is updated to match the chosen format.
    ''' </summary>
    Public Function saveProj(ByVal proj As projTp, Optional ByVal Compress As Boolean = False) As String

        Dim doc As New Xml.XmlDocument
        doc.AppendChild(doc.CreateXmlDeclaration("1.0", "UTF-8", ""))
        Dim pr As Xml.XmlNode
        pr = doc.CreateNode(Xml.XmlNodeType.Element, "belvinia", "")
        doc.AppendChild(pr)
        ' Numbers and Booleans assigned to InnerText are converted implicitly, so a flag is
        ' written as "True" or "False" and LoadProj converts that text back.
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "title", "")).InnerText = proj.Info.Name
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "author", "")).InnerText = proj.Info.Author
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "sequence", "")).InnerText = proj.Info.Sequence
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "sequenceindex", "")).InnerText = proj.Info.SequenceIndex
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "startblock", "")).InnerText = proj.pStartBlock
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "endblock", "")).InnerText = proj.pEndBlock
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "dialoganalyze", "")).InnerText = proj.Stat.dialAnFlag
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "dictionary", "")).InnerText = proj.Stat.dictFlag
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "dictnumeric", "")).InnerText = proj.Stat.dictNum
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "dictnumericroman", "")).InnerText = proj.Stat.DictNumR
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "ready", "")).InnerText = proj.Stat.Ready
        pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "bookmark", "")).InnerText = proj.BookMark
        Dim nd As Xml.XmlNode
        For Each bl In proj.Blocks
            nd = doc.CreateNode(Xml.XmlNodeType.Element, "block", "")

            pr.AppendChild(nd)
            nd.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "status", "")).InnerText = bl.Status
            nd.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "blocktitle", "")).InnerText = bl.Name
            nd.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "blocktext", "")).InnerText = bl.Text
            ' InnerXml parses TextD as markup, so it must be a well-formed fragment. Otherwise
            ' XmlException is thrown before any file is opened, and nothing is written. A TextD
            ' read by LoadProj is already the whole blockcache element and is not wrapped again.
            If bl.TextD IsNot Nothing AndAlso bl.TextD.StartsWith("<blockcache") Then
                Dim fr As Xml.XmlDocumentFragment = doc.CreateDocumentFragment
                fr.InnerXml = bl.TextD
                nd.AppendChild(fr)
            Else
                nd.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "blockcache", "")).InnerXml = bl.TextD
            End If

        Next
        If Not IsNothing(proj.Info.Cover) Then pr.AppendChild(doc.CreateNode(Xml.XmlNodeType.Element, "cover", "")).InnerText = Imageb64(proj.Info.Cover)
        ' For "book.xml.gz" the first call gives "book.xml" and the check below strips it again to
        ' "book"; for "book.xml" it gives "book" directly.
        Dim fname As String = System.IO.Path.GetFileNameWithoutExtension(proj.FullFilename)
        If String.IsNullOrEmpty(fname) Then
            If Not String.IsNullOrEmpty(proj.pFileName) Then
                fname = proj.pFileName
            Else
                fname = validFileName(proj.Info.Name)
            End If
        Else
            If fname.ToLower.EndsWith(".xml") Then fname = System.IO.Path.GetFileNameWithoutExtension(fname)
        End If

        fname = appPath & "\Lib\" & fname
        Dim fs As IO.FileStream, gz As IO.Compression.GZipStream
        ' Either the argument or the project's own flag turns compression on, so once
        ' proj.Compress is True a later call cannot return to plain XML.
        If Compress Or proj.Compress Then
            fname &= ".xml.gz"
            proj.Compress = True
            fs = New IO.FileStream(fname, FileMode.Create)
            gz = New IO.Compression.GZipStream(fs, CompressionMode.Compress)
            doc.Save(gz)
            ' Closing the gzip stream writes the compressed trailer; the file would be truncated
            ' if only fs were closed.
            gz.Close()

        Else
            fname &= ".xml"
            proj.Compress = False
            fs = New IO.FileStream(fname, FileMode.Create)
            doc.Save(fs)

        End If
        fs.Close()
        Return fname
    End Function

    ''' <summary>
    ''' Writes the same data as saveProj as hand-built text, with root xmlns="belvinia-project",
    ''' which CheckIfOld reports as True. Text fields are escaped through XMLTextToEntity, while
    ''' numbers and flags are concatenated as their string forms. It returns the path written and
    ''' updates proj.Compress the same way as saveProj.
    ''' </summary>
    Public Function saveProj2(ByVal proj As projTp, Optional ByVal Compress As Boolean = False) As String
        Dim fname As String = System.IO.Path.GetFileNameWithoutExtension(proj.FullFilename)
        If String.IsNullOrEmpty(fname) Then
            If Not String.IsNullOrEmpty(proj.pFileName) Then
                fname = proj.pFileName
            Else
                fname = validFileName(proj.Info.Name)
            End If
        Else
            If fname.ToLower.EndsWith(".xml") Then fname = System.IO.Path.GetFileNameWithoutExtension(fname)
        End If

        fname = appPath & "\Lib\" & fname
        Dim xx As IO.FileStream
        Dim gz As IO.Compression.GZipStream
        Dim w As StreamWriter

        If Compress Or proj.Compress Then
            fname &= ".xml.gz"
            proj.Compress = True
            xx = New IO.FileStream(fname, FileMode.Create)
            gz = New IO.Compression.GZipStream(xx, CompressionMode.Compress)
            w = New StreamWriter(gz)
        Else
            fname &= ".xml"
            proj.Compress = False
            xx = New IO.FileStream(fname, FileMode.Create)

            w = New StreamWriter(xx)
        End If

        w.WriteLine("<?xml version=""1.0"" encoding=""UTF-8"" ?>")
        ' The root tag must stay on its own second line, since CheckIfOld reads only that line to
        ' pick the loader.
        w.WriteLine("<belvinia xmlns=""belvinia-project"">")
        w.WriteLine("<title>" & XMLTextToEntity(proj.Info.Name) & "</title>")
        w.WriteLine("<author>" & XMLTextToEntity(proj.Info.Author) & "</author>")
        w.WriteLine("<sequence>" & XMLTextToEntity(proj.Info.Sequence) & "</sequence>")
        w.WriteLine("<sequenceindex>" & proj.Info.SequenceIndex & "</sequenceindex>")
        w.WriteLine("<startblock>" & proj.pStartBlock & "</startblock>")
        w.WriteLine("<endblock>" & proj.pEndBlock & "</endblock>")
        w.WriteLine("<dialoganalyze>" & proj.Stat.dialAnFlag & "</dialoganalyze>")
        w.WriteLine("<dictionary>" & proj.Stat.dictFlag & "</dictionary>")
        w.WriteLine("<dictnumeric>" & proj.Stat.dictNum & "</dictnumeric>")
        w.WriteLine("<dictnumericroman>" & proj.Stat.DictNumR & "</dictnumericroman>")
        w.WriteLine("<ready>" & proj.Stat.Ready & "</ready>")
        w.WriteLine("<bookmark>" & proj.BookMark & "</bookmark>")

        For i = 0 To proj.Blocks.Count - 1
            w.WriteLine("<block>")
            w.WriteLine("<status>" & proj.Blocks(i).Status & "</status>")
            w.WriteLine("<blocktitle>" & XMLTextToEntity(proj.Blocks(i).Name) & "</blocktitle>")
            ' A throwaway document escapes the block text through InnerText; its serialized
            ' element keeps the xmlns attribute, which is why LoadProj removes both spellings of
            ' it.
            Dim xd As New XmlDocument
            xd.InnerXml = "<blocktext xmlns=""belvinia-project""></blocktext>"
            With xd
                .GetElementsByTagName("blocktext").Item(0).InnerText = proj.Blocks(i).Text
            End With
            w.WriteLine(xd.InnerXml)

            ' TextD is emitted verbatim, so it must already be a blockcache element or empty;
            ' Nothing leaves a blank line.
            w.WriteLine(proj.Blocks(i).TextD)
            w.WriteLine("</block>")

        Next
        If Not IsNothing(proj.Info.Cover) Then
            w.WriteLine("<cover>" & Imageb64(proj.Info.Cover) & "</cover>")
        End If
        w.WriteLine("</belvinia>")
        ' Closing the writer closes the gzip or file stream beneath it and flushes all buffered
        ' text first.
        w.Close()
        xx.Close()
        Return fname
    End Function

    ''' <summary>
    ''' Returns the image bytes as Base64 for the cover element, keeping the original format when
    ''' GDI+ can encode it.
    ''' </summary>
    Public Function Imageb64(ByVal Img As Drawing.Image) As String
        Dim ms As New MemoryStream
        Try
            Img.Save(ms, Img.RawFormat)
        Catch ex As Exception
            ' If saving in the raw format throws, for example because that format has no encoder,
            ' the image is re-encoded as JPEG instead.
            Img.Save(ms, Imaging.ImageFormat.Jpeg)
        End Try

        Return Convert.ToBase64String(ms.ToArray)
    End Function

    ''' <summary>
    ''' Four overloads accept a document or a node, with or without a namespace manager. All return
    ''' DefVal when the XPath matches nothing or the text is only whitespace, so callers receive
    ''' either real text or their chosen default.
    ''' </summary>
    Friend Function TryGetXmlText(ByRef x As XmlDocument, ByVal xpath As String, ByRef nsmgr As XmlNamespaceManager, Optional ByVal DefVal As String = "") As String
        Dim nd As XmlNode = x.SelectSingleNode(xpath, nsmgr)
        If nd Is Nothing OrElse String.IsNullOrWhiteSpace(nd.InnerText) Then
            Return DefVal
        Else
            Return nd.InnerText
        End If
    End Function
    Friend Function TryGetXmlText(ByRef x As XmlDocument, ByVal xpath As String, Optional ByVal DefVal As String = "") As String
        Dim nd As XmlNode = x.SelectSingleNode(xpath)
        If nd Is Nothing OrElse String.IsNullOrWhiteSpace(nd.InnerText) Then
            Return DefVal
        Else
            Return nd.InnerText
        End If
    End Function

    Friend Function TryGetXmlText(ByRef x As XmlNode, ByVal xpath As String, ByRef nsmgr As XmlNamespaceManager, Optional ByVal DefVal As String = "") As String
        Dim nd As XmlNode = x.SelectSingleNode(xpath, nsmgr)
        If nd Is Nothing OrElse String.IsNullOrWhiteSpace(nd.InnerText) Then
            Return DefVal
        Else
            Return nd.InnerText
        End If
    End Function
    Friend Function TryGetXmlText(ByRef x As XmlNode, ByVal xpath As String, Optional ByVal DefVal As String = "") As String
        Dim nd As XmlNode = x.SelectSingleNode(xpath)
        If nd Is Nothing OrElse String.IsNullOrWhiteSpace(nd.InnerText) Then
            Return DefVal
        Else
            Return nd.InnerText
        End If
    End Function

    ''' <summary>
    ''' Only the second line is checked, so the root tag must sit on its own line right after the
    ''' declaration, as both savers write it. True means the root carries xmlns="belvinia-project",
    ''' the format saveProj2 writes. The stream is rewound so the caller reads from the start. A
    ''' file with fewer than two lines throws here, and LoadProj turns that into its error result.
    ''' </summary>
    Private Function CheckIfOld(ByVal st As Stream) As Boolean
        Dim rd As New StreamReader(st, System.Text.Encoding.UTF8)
        rd.ReadLine() '<?xml..
        Dim str = rd.ReadLine.ToLower
        st.Seek(0, SeekOrigin.Begin)
        If str.Contains("<belvinia>") Then
            Return False
        ElseIf str.Contains("<belvinia xmlns=""belvinia-project"">") Then
            Return True
        End If
        ' Any other second line returns Nothing, which as a Boolean is False, so LoadProj treats
        ' the file like the saveProj layout.
        Return Nothing

    End Function

    ''' <summary>
    ''' Opens a plain or gzipped project file, detects its layout and fills a new projTp from the
    ''' XPaths. With fullload False only block titles and statuses are read, so Text and TextD stay
    ''' Nothing. Any exception, including a missing numeric or flag element whose "" default fails
    ''' to convert, is reported in a message box. In that case a placeholder project marked Ready is
    ''' returned instead.
    ''' </summary>
    Public Function LoadProj(ByVal pFile As String, Optional ByVal fullload As Boolean = True) As projTp
        Dim fs As IO.FileStream = Nothing
        Try
            Dim r As New projTp
            r.pFileName = System.IO.Path.GetFileNameWithoutExtension(pFile)
            r.FullFilename = pFile
            Dim doc = New System.Xml.XmlDocument
            ' Whitespace is preserved so block text keeps its line breaks and indentation.
            doc.PreserveWhitespace = True
            ' With no resolver, the parser does not fetch external DTDs or entities that a file
            ' refers to.
            doc.XmlResolver = Nothing

            fs = New IO.FileStream(pFile, FileMode.Open)
            Dim sr As Stream
            If System.IO.Path.GetExtension(pFile).ToLower = ".gz" Then
                r.Compress = True
                ' The whole archive is decompressed into memory because GZipStream cannot seek,
                ' and CheckIfOld has to rewind the stream.
                sr = New MemoryStream
                Dim gz As New GZipStream(fs, CompressionMode.Decompress)
                gz.CopyTo(sr)
                sr.Position = 0
            Else
                r.Compress = False
                sr = fs
            End If

            ' CheckIfOld leaves sr at position 0, so both branches below parse from the start of
            ' the document.
            Dim ver As Boolean = CheckIfOld(sr)

            If ver Then
                Dim rd As New System.IO.StreamReader(sr, System.Text.Encoding.UTF8)
                Dim aa = rd.ReadToEnd
                fs.Close()
                ' The XPaths below use no namespace manager, so the default namespace is removed
                ' from the text before parsing; with it left in, no /belvinia/... path would
                ' match. Both spellings are removed because saveProj2 also puts the same attribute
                ' on every blocktext.
                aa = aa.Replace(" xmlns=""belvinia-project""", "")
                aa = aa.Replace("xmlns=""belvinia-project""", "")
                doc.LoadXml(aa)

            Else
                doc.Load(sr)
                fs.Close()

            End If


            ' Text results are assigned to typed fields through implicit conversion; "True"
            ' becomes True and "12" becomes 12, while the empty default throws and sends control
            ' to the Catch.
            r.Info.Name = TryGetXmlText(doc, "/belvinia/title", "")
            r.Info.Author = TryGetXmlText(doc, "/belvinia/author", "")
            r.Info.Sequence = TryGetXmlText(doc, "/belvinia/sequence", "")
            r.Info.SequenceIndex = TryGetXmlText(doc, "/belvinia/sequenceindex", "")
            r.pStartBlock = TryGetXmlText(doc, "/belvinia/startblock", "")
            r.pEndBlock = TryGetXmlText(doc, "/belvinia/endblock", "")
            r.Stat.dialAnFlag = TryGetXmlText(doc, "/belvinia/dialoganalyze", "")
            r.Stat.dictFlag = TryGetXmlText(doc, "/belvinia/dictionary", "")
            r.Stat.dictNum = TryGetXmlText(doc, "/belvinia/dictnumeric", "")
            r.Stat.DictNumR = TryGetXmlText(doc, "/belvinia/dictnumericroman", "")
            r.Stat.Ready = TryGetXmlText(doc, "/belvinia/ready", "")
            ' CInt of a missing bookmark's "" throws, so a file without that element loads as the
            ' error placeholder.
            r.BookMark = CInt(TryGetXmlText(doc, "/belvinia/bookmark", ""))

            Dim blocks As XmlNodeList = doc.SelectNodes("/belvinia/block")
            Dim bl As projTp.pblockTp, cch As XmlNode, pSize As Integer = 0
            For i = 0 To blocks.Count - 1
                bl = New projTp.pblockTp
                With bl
                    .Name = TryGetXmlText(blocks(i), "./blocktitle")
                    .Status = TryGetXmlText(blocks(i), "./status", "0")
                    If fullload Then
                        .Text = TryGetXmlText(blocks(i), "./blocktext")
                        cch = blocks(i).SelectSingleNode("./blockcache")
                        If cch IsNot Nothing Then
                            ' OuterXml keeps the blockcache element tag and all, which is the form
                            ' saveProj recognises and inserts without wrapping it again.
                            bl.TextD = cch.OuterXml

                        End If
                    End If
                End With
                r.Blocks.Add(bl)
                ' Size returns 0 for a block without Text, so with fullload False the total is 0.
                pSize += r.Blocks(i).Size
            Next

            r.pProjSize = pSize

            Dim cover As XmlNode = doc.SelectSingleNode("/belvinia/cover")
            If Not IsNothing(cover) Then
                Dim img() = Convert.FromBase64String(cover.InnerText)
                ' The stream is left open because GDI+ needs the source stream of an image to stay
                ' open while the image is in use.
                Dim ms As New MemoryStream(img)
                r.Info.Cover = Drawing.Image.FromStream(ms)
            End If
            Return r

        Catch ex As Exception
            ' The file handle is released before the message box, so the file can be used while
            ' the message is shown.
            If fs IsNot Nothing Then fs.Close()
            MsgBox("Файл """ & System.IO.Path.GetFileName(pFile) & """ поврежден. Ошибка загрузки XML:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Dim r As New projTp
            r.FullFilename = pFile
            r.pFileName = System.IO.Path.GetFileNameWithoutExtension(pFile)
            r.Info.Name = System.IO.Path.GetFileName(pFile) & ": ошибка загрузки!"
            r.Info.Author = ""
            r.Info.Sequence = ""
            r.Info.SequenceIndex = 0
            ' The placeholder carries the file path and an error title, so callers always receive
            ' a project and never Nothing.
            r.Stat.Ready = True
            Return r
        End Try

    End Function

    ''' <summary>
    ''' Returns a resized copy of img sized by kbs.Settings.thumbSize, or a plain clone when that
    ''' setting is the "(Оригинал)" value. The input image is not disposed or changed.
    ''' </summary>
    Public Function CreateThumb(ByVal img As Drawing.Image) As Drawing.Image
        If kbs.Settings.thumbSize = "(Оригинал)" Then
            Return img.Clone()
        Else

            Dim I As New Drawing.Bitmap(img)
            Dim X As Integer, Y As Integer
            Try
                ' The size text is split on the first "x", without regard to case, so "200x300"
                ' gives 200 by 300; an unparsable value falls back to 120 by 120.
                Dim f() = Split(kbs.Settings.thumbSize, "x", 2, CompareMethod.Text)
                X = CInt(f(0))
                Y = CInt(f(1))
            Catch ex As Exception
                X = 120
                Y = 120
            End Try
            Dim X1 As Integer, Y1 As Integer
            ' Aspect mode fits the image inside the box. An 800x600 image in 120x120 scales to
            ' width 120 and height 600/(800/120)=90. A 600x800 image first gets height 160, which
            ' is too tall, so it is refit by height to 90x120.
            If kbs.Settings.thumbAspect Then

                X1 = I.Width
                Y1 = I.Height
                Y1 = CInt(Y1 / (X1 / X))
                X1 = X
                If Y1 > Y Then
                    X1 = I.Width
                    Y1 = I.Height
                    X1 = CInt(X1 / (Y1 / Y))
                    Y1 = Y
                End If
            Else
                X1 = X
                Y1 = Y

            End If
            Dim Resized As New Drawing.Bitmap(X1, Y1)
            Dim G = Drawing.Graphics.FromImage(Resized)
            G.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            ' Draws the whole source rectangle into the target, stretching when aspect mode is
            ' off.
            G.DrawImage(I, New Drawing.Rectangle(0, 0, X1, Y1), New Drawing.Rectangle(0, 0, I.Width, I.Height), GraphicsUnit.Pixel)
            G.Dispose()
            I.Dispose()
            Return Resized
        End If

    End Function
    ''' <summary>
    ''' Same sizing rules as CreateThumb, but the result is written as a JPEG file. The target
    ''' folder is created first when resizing; the "(Оригинал)" branch saves at full size and does
    ''' not create it.
    ''' </summary>
    Public Sub SaveThumbnail(ByVal img As Drawing.Image, ByVal Filename As String)
        If kbs.Settings.thumbSize = "(Оригинал)" Then
            img.Save(Filename, Imaging.ImageFormat.Jpeg)

        Else

            Dim I As New Drawing.Bitmap(img)
            Dim X As Integer, Y As Integer
            Try
                Dim f() = Split(kbs.Settings.thumbSize, "x", 2, CompareMethod.Text)
                X = CInt(f(0))
                Y = CInt(f(1))
            Catch ex As Exception
                X = 120
                Y = 120
            End Try
            Dim X1 As Integer, Y1 As Integer
            If kbs.Settings.thumbAspect Then

                X1 = I.Width
                Y1 = I.Height
                Y1 = CInt(Y1 / (X1 / X))
                X1 = X
                If Y1 > Y Then
                    X1 = I.Width
                    Y1 = I.Height
                    X1 = CInt(X1 / (Y1 / Y))
                    Y1 = Y
                End If
            Else
                X1 = X
                Y1 = Y

            End If
            Dim Resized As New Drawing.Bitmap(X1, Y1)
            Dim G = Drawing.Graphics.FromImage(Resized)
            G.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            G.DrawImage(I, New Drawing.Rectangle(0, 0, X1, Y1), New Drawing.Rectangle(0, 0, I.Width, I.Height), Drawing.GraphicsUnit.Pixel)
            G.Dispose()
            ' The directory is created only in the resizing branch, just before the save that
            ' needs it.
            If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Filename)) Then IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
            Resized.Save(Filename, Drawing.Imaging.ImageFormat.Jpeg)
            G.Dispose()
            Resized.Dispose()
            I.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Wraps each regex match in InsertBefore and InsertAfter and copies the text between matches
    ''' unchanged. Pattern "\d+" on "a12b3" with "[" and "]" gives "a[12]b[3]".
    ''' </summary>
    Function RegexEnclose(Pattern As String, SourceText As String, InsertBefore As String, InsertAfter As String) As String
        Dim sb As New Text.StringBuilder()
        Dim ThisIndex As Integer, mc As MatchCollection

        mc = Regex.Matches(SourceText, Pattern)

        For Each m As System.Text.RegularExpressions.Match In mc
            ' ThisIndex starts at 0 and then marks the end of the previous match, so this appends
            ' the gap before the current match.
            sb.Append(SourceText, ThisIndex, m.Index - ThisIndex)
            sb.Append(InsertBefore)
            sb.Append(m.Value)
            sb.Append(InsertAfter)
            ThisIndex = m.Index + m.Length
        Next

        ' Appends whatever follows the last match; with no matches this copies the whole source.
        sb.Append(SourceText, ThisIndex, SourceText.Length - ThisIndex)
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Escapes text for use inside an element through the XML writer itself: "a&lt;b&amp;c" gives
    ''' "a&amp;lt;b&amp;amp;c".
    ''' </summary>
    Public Function XMLTextToEntity(ByVal xm As String) As String
        Dim xdc As New Xml.XmlDocument
        Dim nXml As Xml.XmlElement = xdc.CreateElement("tmp")
        nXml.InnerText = xm
        Return nXml.InnerXml
    End Function
    ''' <summary>
    ''' Inverse of XMLTextToEntity; the input is parsed as markup, so a stray "&lt;" or "&amp;"
    ''' throws XmlException.
    ''' </summary>
    Public Function XMLEntityToText(ByVal xm As String) As String
        Dim xdc As New Xml.XmlDocument
        Dim nXml As Xml.XmlElement = xdc.CreateElement("tmp")
        nXml.InnerXml = xm
        Return nXml.InnerText
    End Function
    ''' <summary>
    ''' Plain string replacement of the five predefined entities without parsing, so malformed input
    ''' never throws; numeric character references are left as they are.
    ''' </summary>
    Public Function XMLEntityToText2(ByVal xm As String) As String
        Dim r = xm
        r = Replace(r, "&amp;", "&")
        r = Replace(r, "&lt;", "<")
        r = Replace(r, "&gt;", ">")
        r = Replace(r, "&apos;", "'")
        r = Replace(r, "&quot;", """")
        Return r
    End Function

    ''' <summary>
    ''' Replaces each Cyrillic letter with a fixed Latin spelling, upper case first and then lower
    ''' case, for example "Щука" becomes "SHHuka". Characters outside the table pass through
    ''' unchanged.
    ''' </summary>
    Public Function Translit(ByVal Sourcestring As String) As String
        Dim r = Sourcestring

        ' ... Если это ----  буква
        ' ... В верхнем регистре -- меняем на латинский аналог
        ' ... В нижнем регистре -- меняем на латинский аналог

        r = Replace(r, "А", "A")
        r = Replace(r, "Б", "B")
        r = Replace(r, "В", "V")
        r = Replace(r, "Г", "G")
        r = Replace(r, "Д", "D")
        r = Replace(r, "Е", "E")
        r = Replace(r, "Ё", "YO")
        r = Replace(r, "Ж", "ZH")
        r = Replace(r, "З", "Z")
        r = Replace(r, "И", "I")
        r = Replace(r, "Й", "J")
        r = Replace(r, "К", "K")
        r = Replace(r, "Л", "L")
        r = Replace(r, "М", "M")
        r = Replace(r, "Н", "N")
        r = Replace(r, "О", "O")
        r = Replace(r, "П", "P")
        r = Replace(r, "Р", "R")
        r = Replace(r, "С", "S")
        r = Replace(r, "Т", "T")
        r = Replace(r, "У", "U")
        r = Replace(r, "Ф", "F")
        r = Replace(r, "Х", "H")
        r = Replace(r, "Ц", "C")
        r = Replace(r, "Ч", "CH")
        r = Replace(r, "Ш", "SH")
        r = Replace(r, "Щ", "SHH")
        ' The hard and soft signs map to nothing and vanish from the result, and the same holds
        ' for their lower-case forms.
        r = Replace(r, "Ъ", "")
        r = Replace(r, "Ы", "Y")
        r = Replace(r, "Ь", "")
        r = Replace(r, "Э", "E")
        r = Replace(r, "Ю", "YU")
        r = Replace(r, "Я", "YA")

        ' The lower-case table mirrors the upper-case one, so case is kept apart from multi-letter
        ' spellings, which are written entirely in the case of the source letter.
        r = Replace(r, "а", "a")
        r = Replace(r, "б", "b")
        r = Replace(r, "в", "v")
        r = Replace(r, "г", "g")
        r = Replace(r, "д", "d")
        r = Replace(r, "е", "e")
        r = Replace(r, "ё", "yo")
        r = Replace(r, "ж", "zh")
        r = Replace(r, "з", "z")
        r = Replace(r, "и", "i")
        r = Replace(r, "й", "j")
        r = Replace(r, "к", "k")
        r = Replace(r, "л", "l")
        r = Replace(r, "м", "m")
        r = Replace(r, "н", "n")
        r = Replace(r, "о", "o")
        r = Replace(r, "п", "p")
        r = Replace(r, "р", "r")
        r = Replace(r, "с", "s")
        r = Replace(r, "т", "t")
        r = Replace(r, "у", "u")
        r = Replace(r, "ф", "f")
        r = Replace(r, "х", "h")
        r = Replace(r, "ц", "c")
        r = Replace(r, "ч", "ch")
        r = Replace(r, "ш", "sh")
        r = Replace(r, "щ", "shh")
        r = Replace(r, "ъ", "")
        r = Replace(r, "ы", "y")
        r = Replace(r, "ь", "")
        r = Replace(r, "э", "e")
        r = Replace(r, "ю", "yu")
        r = Replace(r, "я", "ya")

        Return r
    End Function

End Module
End Namespace
