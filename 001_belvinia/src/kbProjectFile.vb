' Saves a kbProject as XML and reads it back in two layouts. Save builds a root with a version
' attribute, a head holding the project settings and a chapter list, and a body holding each
' block's text, cached prompt data and base64 images. kbProjectFile.Load reads that layout either
' fully or only up to the end of head, and uses the version attribute to decide whether the ready
' flag and the block caches are read at all. kbProjectFileOld.Load reads a flat layout with
' settings and blocks directly under the root. ConvertLib backs up every file in the Lib folder,
' then loads it through kbProject and saves it again.
Imports System.Xml
Imports belvinia

Namespace belvinia
''' <summary>
''' Reads and writes the current project file layout. The root "belvinia" holds "head" and "body".
''' </summary>
Friend Class kbProjectFile
    ''' <summary>
    ''' Builds the whole document in memory and writes to Stream only at the final xdoc.Save, so an
    ''' exception before that leaves Stream unwritten. The position of each block in Proj.Blocks
    ''' becomes the index attribute of both its chapter entry in head and its block element in body.
    ''' </summary>
    Public Shared Sub Save(ByVal Proj As kbProject, Stream As IO.Stream)

        Dim xdoc As New XmlDocument
        Dim xnode, xhead, xblocks, xbody As XmlNode

        xdoc.AppendChild(xdoc.CreateXmlDeclaration("1.0", "UTF-8", ""))
        ' xbody holds the root element and xproj further down holds the body element, so the
        ' variable names do not match the element names.
        xbody = xdoc.CreateNode(XmlNodeType.Element, "belvinia", "")
        xdoc.AppendChild(xbody)
        xbody.Attributes.Append(xdoc.CreateAttribute("version")).InnerText = Application.ProductVersion

        xhead = xdoc.CreateNode(XmlNodeType.Element, "head", "")
        xbody.AppendChild(xhead)
        'формируем хэдер проекта
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "source", "")).InnerText = Proj.Info.SourceFile
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "created", "")).InnerText = Proj.Info.Created
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "modified", "")).InnerText = Proj.Info.Modified
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "outputfolder", "")).InnerText = Proj.OutputFolder
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "title", "")).InnerText = Proj.Info.Name
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "author", "")).InnerText = Proj.Info.Author
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "sequence", "")).InnerText = Proj.Info.Sequence
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "sequenceindex", "")).InnerText = Proj.Info.SequenceIndex
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "startblock", "")).InnerText = Proj.pStartBlock
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "endblock", "")).InnerText = Proj.pEndBlock
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "dialoganalyze", "")).InnerText = Proj.Stat.dialAnFlag
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "dictionary", "")).InnerText = Proj.Stat.dictFlag
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "dicthash", "")).InnerText = Proj.Stat.DictHash
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "dictnumeric", "")).InnerText = Proj.Stat.dictNum
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "dictnumericroman", "")).InnerText = Proj.Stat.DictNumR
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "bilang", "")).InnerText = Proj.Stat.BiLang
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "ready", "")).InnerText = Proj.Stat.Ready
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "bookmark", "")).InnerText = Proj.BookMark
        xhead.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "cover", "")).InnerText = Proj.Info.CoverID

        ' The chapter list is placed inside head so that a partial Load, which stops reading at
        ' the closing head tag, still gets each block's name, status and part numbers.
        xblocks = xdoc.CreateNode(XmlNodeType.Element, "contents", "")
        xhead.AppendChild(xblocks)
        For nBlock As Integer = 0 To Proj.Blocks.Count - 1
            xnode = xblocks.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "chapter", ""))
            xnode.InnerText = Proj.Blocks(nBlock).Name
            xnode.Attributes.Append(xdoc.CreateAttribute("index")).InnerText = nBlock
            ' Status is written through CInt, so the attribute holds a number, for example "2",
            ' which Load's TryGetXmlAttrib reads back with a default of "0".
            xnode.Attributes.Append(xdoc.CreateAttribute("status")).InnerText = CInt(Proj.Blocks(nBlock).Status)
            xnode.Attributes.Append(xdoc.CreateAttribute("subindex")).InnerText = CStr(Proj.Blocks(nBlock).SubIndex)
            xnode.Attributes.Append(xdoc.CreateAttribute("subcount")).InnerText = CStr(Proj.Blocks(nBlock).SubCount)
            xnode = Nothing
        Next

        Dim blk As kbProject.kbProjectBlock
        Dim xnodeprompt As XmlNode
        Dim xproj As XmlNode
        xproj = xdoc.CreateNode(XmlNodeType.Element, "body", "")
        xbody.AppendChild(xproj)
        For i As Integer = 0 To Proj.Blocks.Count - 1
            blk = Proj.Blocks(i)
            xnode = xdoc.CreateNode(XmlNodeType.Element, "block", "")
            xnode.Attributes.Append(xdoc.CreateAttribute("index")).InnerText = i
            xproj.AppendChild(xnode)

            xnode.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "write", "")).InnerText = blk.Checked
            xnode.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "status", "")).InnerText = blk.Status
            xnode.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "blocktitle", "")).InnerText = blk.Name
            xnode.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "partindex", "")).InnerText = blk.SubIndex
            xnode.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "partcount", "")).InnerText = blk.SubCount
            xnode.AppendChild(xdoc.CreateNode(XmlNodeType.Element, "blocktext", "")).InnerText = blk.Text
            ' A blockcache element is appended to every block even when Prompt is Nothing, in
            ' which case it stays empty.
            xnodeprompt = xdoc.CreateElement("blockcache")
            If blk.Prompt IsNot Nothing Then
                blk.Prompt.Serialize(xnodeprompt)
            End If
            xnode.AppendChild(xnodeprompt)
        Next
        For Each img In Proj.Info.Images
            ' Empty images are not written, so they do not come back after a Load.
            If Not img.Value.IsEmpty Then
                xnode = xdoc.CreateNode(XmlNodeType.Element, "image", "")
                ' The id is stored escaped while the cover element in head keeps the raw CoverID;
                ' Load reconciles the two when it looks up the cover.
                xnode.Attributes.Append(xdoc.CreateAttribute("id")).InnerText = modMisc.EscapeXMLAttribute(img.Key)
                xnode.Attributes.Append(xdoc.CreateAttribute("index")).InnerText = img.Value.index
                xnode.InnerText = img.Value.ToBase64String
                xproj.AppendChild(xnode)
            End If
        Next

        ' xdoc keeps its default PreserveWhitespace of False, so the output is indented and the
        ' closing head tag ends its own line, which the partial Load depends on.
        xdoc.Save(Stream)

    End Sub

    ''' <summary>
    ''' Fills Proj, creating it if it is Nothing, and returns True on success; on any failure it
    ''' returns False and adds the reason to Proj.Errors instead of throwing. With Full False only
    ''' the head is parsed, so blocks carry a name, status and part numbers but no text or prompt.
    ''' Blocks are appended, so Proj is expected to arrive with none.
    ''' </summary>
    Public Shared Function Load(ByRef Proj As kbProject, Stream As IO.Stream, Optional Full As Boolean = True) As Boolean
        If Proj Is Nothing Then Proj = New kbProject
        Try
            Dim xdoc As New XmlDocument
            ' With no resolver, no external DTD or entity referenced by the file is fetched while
            ' parsing.
            xdoc.XmlResolver = Nothing
            xdoc.PreserveWhitespace = True
            If Full Then
                xdoc.Load(Stream)
            Else
                ' The partial read keeps whole lines up to and including the first one ending in
                ' "</head>", then appends a closing root tag so the truncated text is well-formed
                ' XML. For example, the lines "<belvinia ...>", "<head>", the head children and
                ' "</head>" are followed by "</belvinia>", and the body is never parsed.
                Dim xmlstr As New Text.StringBuilder
                Dim rd As New IO.StreamReader(Stream, Text.Encoding.UTF8, True, 2048)
                Dim line As String
                Do While Not rd.EndOfStream
                    line = rd.ReadLine()
                    xmlstr.AppendLine(line)
                    ' The tag must be at the very end of the line, with no trailing spaces; if no
                    ' line qualifies, the loop reads the whole stream and parses it unchanged.
                    If line.EndsWith("</head>") Then
                        xmlstr.AppendLine("</belvinia>")
                        Exit Do
                    End If
                Loop
                xdoc.LoadXml(xmlstr.ToString)
            End If
            Dim needlarge As Boolean = True
            Dim xbody = xdoc.SelectSingleNode("/belvinia")
            If xbody Is Nothing Then
                Proj.Errors.Add(New Exception("Отсутствует корневой элемент проекта"))
                Return False
            End If
            Dim attr = xbody.Attributes("version")
            If attr Is Nothing Then
                needlarge = False
            Else
                Dim reqver As New Version("2.1.1.0"), ver As New Version
                If Version.TryParse(attr.Value, ver) Then
                    needlarge = ver >= reqver
                Else
                    needlarge = False
                End If
            End If

            Dim xhead = xdoc.SelectSingleNode("/belvinia/head")
            If xhead Is Nothing Then
                Proj.Errors.Add(New Exception("Отсутствует заголовок проекта"))
                Return False
            End If
            Proj.Info.SourceFile = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/source", "")
            ' When the file names no source, the project's own file name is used as the source.
            If String.IsNullOrEmpty(Proj.Info.SourceFile) Then Proj.Info.SourceFile = Proj.FullFileName
            Proj.OutputFolder = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/outputfolder", "")
            Proj.Info.Name = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/title", "")
            Proj.Info.Author = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/author", "")
            Proj.Info.Sequence = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/sequence", "")
            Proj.Info.SequenceIndex = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/sequenceindex", "0")
            Proj.Info.Created = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/created", Date.MinValue.ToString)
            Proj.Info.Modified = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/modified", Date.MinValue.ToString)
            Proj.pStartBlock = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/startblock", "0")
            ' The default -1 means "through the last block". It stays -1 while the blocks load so
            ' the Checked default below can test for it, and is replaced by the real last index at
            ' the end.
            Proj.pEndBlock = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/endblock", "-1")
            Proj.Stat.dialAnFlag = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/dialoganalyze", "True")
            Proj.Stat.dictFlag = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/dictionary", "True")
            Proj.Stat.dictNum = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/dictnumeric", "True")
            Proj.Stat.DictNumR = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/dictnumericroman", "True")
            ' For files without a new enough version the stored ready value is ignored and Ready
            ' becomes 0, that is False, which also stops every blockcache from being read below.
            Proj.Stat.Ready = If(needlarge, kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/ready", "False"), 0)
            Proj.Stat.BiLang = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/bilang", "False")
            Proj.Stat.DictHash = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/dicthash", "")
            Proj.BookMark = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/bookmark", "0")
            Proj.Info.CoverID = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/head/cover", "")
            Dim blk As kbProject.kbProjectBlock
            Dim xnodes As XmlNodeList
            If Full Then
                xnodes = xdoc.SelectNodes("/belvinia/body/block")
                For Each xnode As XmlNode In xnodes
                    blk = New kbProject.kbProjectBlock
                    blk.Name = kbStringFunctions.TryGetXmlText(xnode, "./blocktitle", "")
                    blk.Status = kbStringFunctions.TryGetXmlText(xnode, "./status", "0")
                    blk.SubIndex = kbStringFunctions.TryGetXmlText(xnode, "./partindex", "0")
                    blk.SubCount = kbStringFunctions.TryGetXmlText(xnode, "./partcount", "0")
                    ' The default compares the number of blocks loaded so far, which is this
                    ' block's index, against the range. While endblock is still -1 here, it
                    ' counts as running through the last block.
                    blk.Checked = kbStringFunctions.TryGetXmlText(xnode, "./write", If(Proj.Blocks.Count >= Proj.pStartBlock And (Proj.pEndBlock = -1 Or Proj.Blocks.Count <= Proj.pEndBlock), "True", "False"))
                    blk.Text = kbStringFunctions.TryGetXmlText(xnode, "./blocktext", "")
                    ' Ready is read again for each block, so once one cache fails to deserialize
                    ' and Ready turns False, the caches of all later blocks are skipped and keep
                    ' whatever state the new block starts with.
                    If needlarge And Proj.Stat.Ready Then
                        Dim xnodeprompt = xnode.SelectSingleNode("./blockcache")
                        If xnodeprompt IsNot Nothing Then
                            If Not blk.Prompt.Deserialize(xnodeprompt) Then Proj.Stat.Ready = False
                        End If
                    End If
                    Proj.Blocks.Add(blk)
                Next
                xnodes = xdoc.SelectNodes("/belvinia/body/image")
                For Each xnode As XmlNode In xnodes
                    ' Image elements without an id, or with an empty one, are skipped.
                    If xnode.Attributes("id") IsNot Nothing AndAlso xnode.Attributes("id").InnerText.Length > 0 Then
                        Dim id As String = xnode.Attributes("id").InnerText
                        Dim img As New MemoryImage(xnode.InnerText)
                        ' Integer.TryParse writes 0 on failure, so a non-numeric index attribute
                        ' leaves the image with index 0.
                        If xnode.Attributes("index") IsNot Nothing Then Integer.TryParse(xnode.Attributes("index").InnerText, img.index)
                        Proj.Info.Images.AddOrSet(id, img)
                    End If
                Next
                ' Image ids are stored escaped (EscapeXMLAttribute), the cover id as it is, so a
                ' cover id that only matches in its escaped form takes that form.
                If Not Proj.Info.Images.ContainsKey(Proj.Info.CoverID) AndAlso Proj.Info.Images.ContainsKey(modMisc.EscapeXMLAttribute(Proj.Info.CoverID)) Then Proj.Info.CoverID = modMisc.EscapeXMLAttribute(Proj.Info.CoverID)
                ' Runs only after a full load, once all blocks and images are in Proj.
                TextProcessing.Plugins.hyperlinks.Reindicate(Proj)
            Else
                xnodes = xdoc.SelectNodes("/belvinia/head/contents/chapter")
                If xnodes Is Nothing OrElse xnodes.Count = 0 Then
                    ' When head has no contents/chapter entries, chapters/chapter is tried
                    ' instead; if neither exists the list is empty and no blocks are added.
                    xnodes = xdoc.SelectNodes("/belvinia/head/chapters/chapter")
                End If
                For Each xnode As XmlNode In xnodes
                    Dim blk2 As New kbProject.kbProjectBlock
                    blk2.Name = xnode.InnerText
                    blk2.Status = kbStringFunctions.TryGetXmlAttrib(xnode, "status", "0")
                    blk2.SubIndex = kbStringFunctions.TryGetXmlAttrib(xnode, "subindex", "0")
                    blk2.SubCount = kbStringFunctions.TryGetXmlAttrib(xnode, "subcount", "0")
                    ' Text and Prompt are set to Nothing, so a block from a partial load carries
                    ' no content or cache.
                    blk2.Text = Nothing
                    blk2.Prompt = Nothing
                    Proj.Blocks.Add(blk2)
                Next
            End If
            ' With no endblock in the file and 5 blocks loaded, pEndBlock becomes 4. An explicit
            ' endblock is kept as it is, even if it lies beyond the loaded blocks.
            If Proj.pEndBlock = -1 Then Proj.pEndBlock = Proj.Blocks.Count - 1
            Return True
        Catch ex As Exception
            Proj.Errors.Add(ex)
            Return False
        End Try

    End Function

End Class

''' <summary>
''' Reads the flat layout, in which settings, blocks and the cover sit directly under the root
''' element with no head or body and no version check.
''' </summary>
Class kbProjectFileOld
    ''' <summary>
    ''' Returns True on success and False on any exception, without adding anything to Proj.Errors,
    ''' so a False result can leave Proj partly filled. With fullload False each block gets its
    ''' name, status and part numbers but no text.
    ''' </summary>
    Public Shared Function Load(ByRef Proj As kbProject, Stream As IO.Stream, Optional fullload As Boolean = True) As Boolean
        If Proj Is Nothing Then Proj = New kbProject
        Try
            Dim xdoc As New XmlDocument
            xdoc.XmlResolver = Nothing
            xdoc.PreserveWhitespace = True
            xdoc.Load(Stream)

            Proj.OutputFolder = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/outputfolder", "")
            Proj.Info.Name = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/title", "")
            Proj.Info.Author = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/author", "")
            Proj.Info.Sequence = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/sequence", "")
            Proj.Info.SequenceIndex = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/sequenceindex", "0")
            Proj.Info.Created = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/created", Date.MinValue.ToString)
            Proj.Info.Modified = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/modified", Date.MinValue.ToString)
            Proj.pStartBlock = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/startblock", "0")
            ' Unlike the newer loader, the default here is 0 and is not widened to the last block
            ' afterwards.
            Proj.pEndBlock = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/endblock", "0")
            Proj.Stat.dialAnFlag = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/dialoganalyze", "True")
            Proj.Stat.dictFlag = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/dictionary", "True")
            Proj.Stat.dictNum = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/dictnumeric", "True")
            Proj.Stat.DictNumR = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/dictnumericroman", "True")
            Proj.Stat.Ready = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/ready", "False")
            Proj.Stat.BiLang = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/bilang", "False")
            Proj.Stat.DictHash = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/dicthash", "0")
            Proj.BookMark = kbStringFunctions.TryGetXmlText(xdoc, "/belvinia/bookmark", "0")

            Dim blk As kbProject.kbProjectBlock
            Dim xnodes As XmlNodeList = xdoc.SelectNodes("/belvinia/block")
            ' n_size sums the Size of every loaded block and ends up in pProjSize.
            Dim n_size As Integer = 0
            For i As Integer = 0 To xnodes.Count - 1
                blk = New kbProject.kbProjectBlock
                blk.Name = kbStringFunctions.TryGetXmlText(xnodes(i), "./blocktitle", "")
                blk.Status = kbStringFunctions.TryGetXmlText(xnodes(i), "./status", "0")
                blk.SubIndex = kbStringFunctions.TryGetXmlText(xnodes(i), "./partindex", "0")
                blk.SubCount = kbStringFunctions.TryGetXmlText(xnodes(i), "./partcount", "0")
                If fullload Then blk.Text = kbStringFunctions.TryGetXmlText(xnodes(i), "./blocktext", "")
                Proj.Blocks.Add(blk)
                ' Proj.Blocks(i) is the block just added only while Proj started with no blocks;
                ' with existing blocks the sum would count the wrong ones.
                n_size += Proj.Blocks(i).Size
            Next
            Proj.pProjSize = n_size


            ' The cover image is stored inline as a single cover element and loaded into
            ' Info.Cover.
            Dim xcover As XmlNode = xdoc.SelectSingleNode("/belvinia/cover")
            If Not IsNothing(xcover) Then
                Proj.Info.Cover = New MemoryImage
                Proj.Info.Cover.Load(xcover.InnerText)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
End Class

''' <summary>
''' Rewrites every file in the application's Lib folder by loading it through kbProject and saving
''' it again.
''' </summary>
Class UpdateConvertLib

    Friend Shared Sub ConvertLib()
        ' CreateDirectory does nothing if the folder already exists, so repeated runs reuse the
        ' same backup folder.
        IO.Directory.CreateDirectory(IO.Path.Combine(kbDataFolder.appPath(), "Lib_backup"))
        For Each fname In IO.Directory.GetFiles(IO.Path.Combine(kbDataFolder.appPath(), "Lib"))
            Dim fname_backup = IO.Path.Combine(kbDataFolder.appPath(), "Lib_backup", IO.Path.GetFileName(fname))
            ' An existing backup is never overwritten, so on a repeated run the first copy of each
            ' file is kept.
            If Not IO.File.Exists(fname_backup) Then IO.File.Copy(fname, fname_backup)
            Dim tmpProj As New kbProject(fname, True)
            ' The original is deleted only after the backup copy and the load, so its content
            ' survives in Lib_backup before Save writes the project again.
            IO.File.Delete(fname)
            tmpProj.Save()
        Next
    End Sub

End Class
End Namespace
