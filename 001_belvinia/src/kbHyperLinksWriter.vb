Imports System.IO

Namespace belvinia
''' <summary>
''' Collects the hyperlinks met while a book is written and writes them to a page beside the
''' audio files. The page is the string resource linkshtml: its %links% marks where the
''' numbered list goes, its other tags (%T% book, %a% author …) are filled by the tag replacer.
''' Each link is numbered as it is announced (index + 1).
''' </summary>
Friend Class kbHyperLinksWriter
    Friend Class Link
        Public href As String
        Public text As String
        Public index As Integer
    End Class

    Public ReadOnly Property Links As New List(Of Link)

    ''' <summary>
    ''' The link added last, or Nothing before the first.
    ''' </summary>
    Public ReadOnly Property LastLink As Link
        Get
            If Links.Count = 0 Then Return Nothing
            Return Links(Links.Count - 1)
        End Get
    End Property

    Public Sub AddLink(ByVal href As String, ByVal text As String, ByVal index As Integer)
        Links.Add(New Link With {.href = href, .text = text, .index = index})
    End Sub

    Private Shared Function Escape(ByVal s As String) As String
        Return s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;")
    End Function

    Public Sub WriteHTML(ByVal FileName As String, ByVal TagReplacer As kbTagReplacer)
        Dim list As New System.Text.StringBuilder("<ol>" & vbCrLf)
        For Each l As Link In Links
            Dim t As String = If(String.IsNullOrWhiteSpace(l.text), l.href, l.text)
            list.AppendLine(String.Format("<li value=""{0}""><a href=""{1}"">{2}</a></li>", l.index + 1, Escape(l.href), Escape(t)))
        Next
        list.Append("</ol>")
        Dim page As String = My.Resources.linkshtml
        If TagReplacer IsNot Nothing Then page = TagReplacer.ReplaceTags(page)
        File.WriteAllText(FileName, page.Replace("%links%", list.ToString), System.Text.Encoding.UTF8)
    End Sub
End Class
End Namespace
