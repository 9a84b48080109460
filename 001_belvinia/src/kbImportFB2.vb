Imports System.Text
Imports System.Xml
Imports System.Text.RegularExpressions

Namespace belvinia
''' <summary>
''' A FictionBook file. Title, authors and series come from its title-info; the cover (with
''' Import.FB2Cover) and the other pictures (with Import.FB2Pictures, shown in the text as
''' &lt;img&gt;n&lt;/img&gt;) from its binaries; the annotation (Import.FB2Annotation) becomes a
''' block of its own. The main body's sections become blocks (Import.FB2Section, nested ones too
''' with Import.FB2SubSection), named after their titles; without them the body is one block.
''' Notes are put after the link, at the end of the paragraph or in place of the link
''' (Import.FB2Notes 1, 2, 3; 0 leaves them out), between fb2notepre and fb2notepost. With
''' Import.FB2Fromatting emphasis, strong and strikethrough stay as &lt;em&gt; &lt;b&gt; &lt;s&gt;.
''' </summary>
Friend Class kbImportFB2
    Inherits kbImport.Importer

    Private notes As New Dictionary(Of String, String)
    Private imageIndex As New Dictionary(Of String, Integer)
    Private paraNotes As New StringBuilder
    Private S As kbSettingsElements.Importsettings

    Public Overrides ReadOnly Property id As String
        Get
            Return "fb2"
        End Get
    End Property

    Private Shared Function Child(ByVal n As XmlNode, ByVal name As String) As XmlNode
        If n Is Nothing Then Return Nothing
        Return n.SelectSingleNode("*[local-name()='" & name & "']")
    End Function

    Private Shared Function Children(ByVal n As XmlNode, ByVal name As String) As IEnumerable(Of XmlNode)
        If n Is Nothing Then Return New XmlNode() {}
        Return n.SelectNodes("*[local-name()='" & name & "']").Cast(Of XmlNode)()
    End Function

    Private Shared Function Href(ByVal n As XmlNode) As String
        For Each a As XmlAttribute In n.Attributes
            If a.LocalName = "href" Then Return a.Value.TrimStart("#"c)
        Next
        Return ""
    End Function

    Protected Overrides Sub Load(ByVal FileName As String, ByVal p As kbProject)
        S = SettingsContainer.Settings.Import
        Dim doc As New XmlDocument With {.XmlResolver = Nothing}
        doc.Load(FileName)
        Dim book As XmlNode = doc.DocumentElement
        Dim ti As XmlNode = Child(Child(book, "description"), "title-info")
        Dim title As XmlNode = Child(ti, "book-title")
        If title IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(title.InnerText) Then p.Info.Name = title.InnerText.Trim
        p.Info.Author = String.Join(", ", Children(ti, "author").Select(Function(a) String.Join(" ", {"first-name", "middle-name", "last-name"}.Select(Function(k) Child(a, k)).Where(Function(k) k IsNot Nothing AndAlso k.InnerText.Trim.Length > 0).Select(Function(k) k.InnerText.Trim))))
        Dim seq As XmlNode = Child(ti, "sequence")
        If seq IsNot Nothing Then
            If seq.Attributes("name") IsNot Nothing Then p.Info.Sequence = seq.Attributes("name").Value
            If seq.Attributes("number") IsNot Nothing Then p.Info.SequenceIndex = Val(seq.Attributes("number").Value)
        End If

        ' Pictures: the cover, then the others in file order.
        Dim coverImg As XmlNode = Child(Child(ti, "coverpage"), "image")
        Dim coverId As String = If(coverImg Is Nothing, "", Href(coverImg))
        For Each bin As XmlNode In Children(book, "binary")
            Dim bid As String = If(bin.Attributes("id") Is Nothing, "", bin.Attributes("id").Value)
            Dim isCover As Boolean = bid = coverId AndAlso coverId.Length > 0
            If Not (isCover AndAlso S.FB2Cover) AndAlso Not S.FB2Pictures Then Continue For
            Try
                Dim img As New MemoryImage(Convert.FromBase64String(bin.InnerText))
                imageIndex(bid) = p.Info.Images.Count
                p.Info.Images.Add(bid, img)
                If isCover Then p.Info.CoverID = bid
            Catch ex As Exception
                ' A picture that does not decode is left out.
            End Try
        Next

        ' Notes live in a body named "notes": section id -> its text.
        For Each body As XmlNode In Children(book, "body")
            If body.Attributes("name") IsNot Nothing AndAlso body.Attributes("name").Value = "notes" Then
                For Each sec As XmlNode In body.SelectNodes(".//*[local-name()='section'][@id]")
                    Dim sb As New StringBuilder
                    For Each c As XmlNode In sec.ChildNodes
                        If c.LocalName <> "title" Then sb.Append(" ").Append(c.InnerText.Trim)
                    Next
                    ' fb2notepost ends the note itself, so its own closing dots go.
                    notes(sec.Attributes("id").Value) = sb.ToString.Trim.TrimEnd("."c)
                Next
            End If
        Next

        Dim text As New StringBuilder
        If S.FB2Annotation Then
            Dim ann As XmlNode = Child(ti, "annotation")
            If ann IsNot Nothing Then
                text.Append("#{Аннотация}" & vbCrLf)
                WriteBlocks(ann, text)
            End If
        End If
        Dim main As XmlNode = Children(book, "body").FirstOrDefault(Function(b) b.Attributes("name") Is Nothing OrElse b.Attributes("name").Value <> "notes")
        If main IsNot Nothing Then WriteSection(main, text, 0)
        kbProject.SplitStringToBlocks(text.ToString, p.Blocks)
    End Sub

    ''' <summary>
    ''' A section starts a block when splitting asks for it at its depth (1 = chapter).
    ''' </summary>
    Private Sub WriteSection(ByVal sec As XmlNode, ByVal text As StringBuilder, ByVal depth As Integer)
        If depth = 1 AndAlso S.FB2Section OrElse depth > 1 AndAlso S.FB2SubSection Then
            Dim t As XmlNode = Child(sec, "title")
            Dim name As String = If(t Is Nothing, "", Regex.Replace(t.InnerText, "\s+", " ").Trim)
            If name.Length = 0 Then name = "Блок"
            If text.Length > 0 AndAlso Not text.ToString.EndsWith(vbCrLf) Then text.Append(vbCrLf)
            text.Append("#{" & name.Replace("}", ")") & "}" & vbCrLf)
        End If
        For Each c As XmlNode In sec.ChildNodes
            If c.NodeType <> XmlNodeType.Element Then Continue For
            If c.LocalName = "section" Then
                WriteSection(c, text, depth + 1)
            Else
                WriteBlocks(c, text)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes a block element (paragraph, title, poem, cite …) as lines of text.
    ''' </summary>
    Private Sub WriteBlocks(ByVal n As XmlNode, ByVal text As StringBuilder)
        Select Case n.LocalName
            Case "p", "v", "subtitle", "text-author"
                paraNotes.Clear()
                WriteInline(n, text)
                text.Append(paraNotes.ToString)
                text.Append(vbCrLf)
            Case "empty-line"
                text.Append(vbCrLf)
            Case "image"
                Dim i As Integer
                If imageIndex.TryGetValue(Href(n), i) Then text.Append("<img>" & i & "</img>" & vbCrLf)
            Case "binary", "section"
            Case Else
                For Each c As XmlNode In n.ChildNodes
                    If c.NodeType = XmlNodeType.Element Then WriteBlocks(c, text)
                Next
        End Select
    End Sub

    Private Sub WriteInline(ByVal n As XmlNode, ByVal text As StringBuilder)
        For Each c As XmlNode In n.ChildNodes
            If c.NodeType = XmlNodeType.Text OrElse c.NodeType = XmlNodeType.SignificantWhitespace OrElse c.NodeType = XmlNodeType.Whitespace Then
                text.Append(c.Value.Replace(vbCr, " ").Replace(vbLf, " "))
                Continue For
            End If
            If c.NodeType <> XmlNodeType.Element Then Continue For
            Dim tag As String = Nothing
            Select Case c.LocalName
                Case "emphasis" : tag = "em"
                Case "strong" : tag = "b"
                Case "strikethrough" : tag = "s"
                Case "a"
                    Dim note As String = Nothing
                    If c.Attributes("type") IsNot Nothing AndAlso c.Attributes("type").Value = "note" AndAlso notes.TryGetValue(Href(c), note) Then
                        Dim nt As String = S.fb2notepre & note & S.fb2notepost
                        Select Case S.FB2Notes
                            Case 1 : WriteInline(c, text) : text.Append(nt)
                            Case 2 : WriteInline(c, text) : paraNotes.Append(nt)
                            Case 3 : text.Append(nt)
                            Case Else : WriteInline(c, text)
                        End Select
                        Continue For
                    End If
            End Select
            If tag IsNot Nothing AndAlso S.FB2Fromatting Then
                text.Append("<" & tag & ">")
                WriteInline(c, text)
                text.Append("</" & tag & ">")
            Else
                WriteInline(c, text)
            End If
        Next
    End Sub
End Class
End Namespace
