' Finds links in a line and adds hyperlink tokens that cover their text. Explicit anchor tags are
' taken first. Bare URLs are then matched by three patterns in turn, and a new link is dropped if
' it clashes with one already kept in the local list. Reindicate runs separately over a whole
' project and numbers hyperlink tokens across all blocks.
Imports System.Text.RegularExpressions

Namespace belvinia.TextProcessing.Plugins
    Friend Class hyperlinks
        Inherits DraftProcessorBase

        ''' <summary>
        ''' Matches only anchors with exactly this spacing and a double-quoted href; Skip covers the
        ''' whole anchor markup.
        ''' </summary>
        Private Shared ReadOnly rgA As New Regex("<a href=""([^""]+)"">([^<>]*)</a>")
        Private Shared ReadOnly rguRL() As Regex = {New Regex("([\(\[\{\<]?(http|https|ftp)://\S+)"), _
                                                    New Regex("(\bwww\.\S+)"), _
                                                    New Regex("(\S+\.(ru|com|org|net|su|by|ua|de|uk|nz)(/\S*)?)")}

        Sub New()
            ProcessingFlags = Plugins.ProcessingFlags.SingleLine
        End Sub

        Public Overrides Sub Process(Processing As Draft)
            Dim token As New List(Of Token.Hyperlink)
            For Each m As Match In rgA.Matches(Processing.Text)
                Dim l As Token.Hyperlink

                l = New Token.Hyperlink With {.href = m.Groups(1).Value, .Text = m.Groups(2).Value, .Index = m.Index, .Skip = m.Length}
                ' When the visible text repeats the URL, the URL is removed case-insensitively and
                ' the rest trimmed, so text that was only the address ends up empty.
                If l.Text.ToLower.Contains(l.href.ToLower) Then
                    l.Text = Trim(Replace(l.Text, l.href, "", , , CompareMethod.Text))
                End If
                Processing.Add(l)
                token.Add(l)
            Next
            For Each rUrl As Regex In rguRL
                For Each m As Match In rUrl.Matches(Processing.Text)
                    Dim ns As String = m.Value
                    Dim start As Integer = m.Index
                    Dim span As Integer = m.Length
                    If ns.Length > 1 Then
                        If ns.StartsWith("(") Then
                            ns = Regex.Replace(ns.Substring(1), "\)[^\)]*$", "")
                        ElseIf ns.StartsWith("[") Then
                            ns = Regex.Replace(ns.Substring(1), "\][^\]]*$", "")
                        ElseIf ns.StartsWith("{") Then
                            ns = Regex.Replace(ns.Substring(1), "\}[^\}]*$", "")
                        ElseIf ns.StartsWith("<") Then
                            ns = Regex.Replace(ns.Substring(1), "\>[^\>]*$", "")
                        End If
                        If ns.Length <> m.Length Then
                            start = m.Index + 1
                            span = ns.Length
                        End If
                    End If
                    If ns.Contains("@") AndAlso Not ns.ToLower.Contains("mailto:") Then
                        ns = "mailto:" & ns.Replace("<", "").Replace(">", "")
                    Else
                        If Not ns.Contains("://") Then ns = "http://" & ns.Replace("<", "").Replace(">", "")
                    End If

                    Dim l As New Token.Hyperlink With {.href = ns, .Text = String.Empty, .Index = start, .Skip = span}
                    For Each st As Token.Hyperlink In token
                        ' A match that starts at the same index as an earlier link, or that
                        ' Overlaps reports against one, is discarded, so anchors and earlier
                        ' patterns take precedence.
                        If st.Index = l.Index OrElse st.Overlaps(l) Then
                            l = Nothing
                            Exit For
                        End If
                    Next
                    If l IsNot Nothing Then
                        Processing.Add(l)
                        token.Add(l)
                    End If
                Next
            Next
        End Sub

        ''' <summary>
        ''' Numbers hyperlink tokens 0, 1, 2 and so on in block order across the whole project,
        ''' skipping blocks without a prompt, so each index is unique project-wide.
        ''' </summary>
        Friend Shared Sub Reindicate(proj As kbProject)
            Dim _index As Integer = 0
            For Each blk As kbProject.kbProjectBlock In proj.Blocks
                If blk.Prompt Is Nothing Then Continue For
                For Each tk As Token In blk.Prompt
                    If tk.Type = Token.TokenType.HyperLink Then
                        tk.Cast.Hyperlink.LinkIndex = _index
                        _index += 1
                    End If
                Next
            Next
        End Sub

    End Class
End Namespace
