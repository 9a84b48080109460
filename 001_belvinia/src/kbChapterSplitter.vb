' Rebuilds a project's block list by cutting its combined text at regex matches. It can then cut
' each chapter into line-aligned parts of roughly equal size. Patterns are added with Addpattern
' and the public fields are set before FindChapters(proj) is called, which replaces proj.Blocks.
' MatchCount keeps, for each pattern text, the number of matches found in the latest run.
Imports System.Text.RegularExpressions

Namespace belvinia
Class kbChapterSplitter
    Public RegexPatterns As New List(Of KeyValuePair(Of Regex, String))
    Public size, parts, minsize As Integer
    Public keep As Boolean

    Public MatchCount As New Dictionary(Of String, Integer)

    Public Sub FindChapters(ByRef proj As kbProject)
        FindChapters(proj, RegexPatterns, size, parts, minsize, keep)
    End Sub

    ''' <summary>
    ''' Blank patterns and patterns that fail to compile are ignored without error. Multiline lets ^
    ''' and $ match at every line. With no result given, a trailing inline comment becomes the
    ''' template: a pattern ending in (?#Chapter $1) gets the template Chapter $1.
    ''' </summary>
    Public Sub Addpattern(pattern As String, result As String)
        If String.IsNullOrEmpty(pattern) Then Return
        If String.IsNullOrWhiteSpace(pattern) Then Return
        Dim res As String = result
        Try
            Dim rgx As New Regex(pattern, RegexOptions.Multiline)
            If String.IsNullOrEmpty(res) Then
                Dim rgxrs As Match = Regex.Match(pattern, "\(\?#([^)]+)\)$")
                If rgxrs.Success Then
                    res = rgxrs.Groups(1).Value
                End If
            End If

            RegexPatterns.Add(New KeyValuePair(Of Regex, String)(rgx, res))

        Catch ex As Exception
            Return
        End Try
    End Sub

    Private Sub FindChapters(ByRef proj As kbProject, rgpatterns As IList(Of KeyValuePair(Of Regex, String)), size As Integer, parts As Integer, MinSize As Integer, Keep As Boolean)
        Dim bl As kbProject.kbProjectBlock
        Dim i As Integer
        ' Maps a character offset in the combined text to a chapter name and the pattern that
        ' produced it; the sorted keys give chapter order.
        Dim rsd As New SortedDictionary(Of Integer, String())
        Dim str As String
        Dim sb As New System.Text.StringBuilder
        Dim rgs As MatchCollection
        For Each bl In proj.Blocks
            ' With Keep, existing chapter starts stay as boundaries at their offsets, so matches
            ' at those offsets are skipped below.
            If Keep And bl.SubIndex = 0 Then
                rsd.Add(sb.Length, {bl.Name, bl.SplitPattern})
            End If
            sb.Append(bl.Text)
        Next
        str = sb.ToString
        For Each rgp As KeyValuePair(Of Regex, String) In rgpatterns
            rgs = rgp.Key.Matches(str)
            If MatchCount.ContainsKey(rgp.Key.ToString) Then
                MatchCount(rgp.Key.ToString) = rgs.Count
            Else
                MatchCount.Add(rgp.Key.ToString, rgs.Count)
            End If
            For Each m As Match In rgs
                ' The first claimant of an offset wins, so earlier patterns take precedence over
                ' later ones.
                If Not rsd.ContainsKey(m.Index) Then
                    Dim tmp As String
                    If String.IsNullOrEmpty(rgp.Value) Then
                        tmp = m.Value
                    Else
                        tmp = m.Result(rgp.Value)
                    End If
                    tmp = tmp.Replace(vbCr, " ").Replace(vbLf, " ").Trim
                    rsd.Add(m.Index, {tmp, rgp.Key.ToString})
                End If
            Next
        Next
        ' Ensures a boundary at offset 0, so the text before the first match becomes a chapter
        ' named after the project.
        If rsd.Count = 0 OrElse rsd.Keys(0) > 0 Then
            rsd.Add(0, {proj.Info.Name, ""})
        End If
        proj.Blocks.Clear()
        ' Each chapter runs from its offset to the next one. Offsets 0, 120 and 300 in a
        ' 500-character text give chapters of 120, 180 and 200 characters; the last is built after
        ' the loop.
        For i = 0 To rsd.Count - 2
            bl = New kbProject.kbProjectBlock
            bl.Name = rsd.Values(i)(0)
            bl.Text = str.Substring(rsd.Keys(i), rsd.Keys(i + 1) - rsd.Keys(i))
            If rsd.Values(i).Length > 1 Then bl.SplitPattern = rsd.Values(i)(1)
            proj.Blocks.Add(bl)
        Next
        i = rsd.Count - 1
        bl = New kbProject.kbProjectBlock
        bl.Name = rsd.Values(i)(0)
        bl.Text = str.Substring(rsd.Keys(i), str.Length - rsd.Keys(i))
        If rsd.Values(i).Length > 1 Then bl.SplitPattern = rsd.Values(i)(1)
        proj.Blocks.Add(bl)

        If size > 0 Or parts > 0 Then
            ' Parts are never made smaller than 500 characters.
            If MinSize < 500 Then MinSize = 500
            Dim bls As New kbProject.kbProjectBlockList
            For Each bl In proj.Blocks
                Dim part As Integer = 0
                ' Splits on CRLF only. The CRLF breaks go back between lines but not after the
                ' last one.
                Dim lines() As String = Split(bl.Text, vbCrLf)
                sb.Clear()
                If parts > 1 Then
                    ' With parts, the target is recomputed for each chapter: a 3000-character
                    ' chapter with parts 4 aims for 750 characters per part.
                    size = bl.Text.Length / parts
                End If
                If size < MinSize Then size = MinSize
                For i = 0 To lines.Length - 1
                    If i < lines.Length - 1 Then
                        sb.Append(lines(i)).Append(vbCrLf)
                    Else
                        sb.Append(lines(i))
                    End If
                    ' A part closes at the first line that brings it to the target. Parts
                    ' therefore end on line breaks and may exceed the target by up to one line.
                    If sb.Length >= size Then
                        bls.Add(New kbProject.kbProjectBlock With {
                                .Name = bl.Name,
                                .Text = sb.ToString,
                                .SubIndex = part,
                                .SplitPattern = IIf(part = 0, bl.SplitPattern, "")
                            })
                        part += 1
                        sb.Clear()

                    End If
                Next
                If sb.Length > 0 Then
                    ' A short remainder is appended to the chapter's previous part rather than
                    ' becoming a tiny part of its own.
                    If sb.Length < MinSize AndAlso part > 0 Then
                        bls(bls.Count - 1).Text &= sb.ToString
                    Else
                        bls.Add(New kbProject.kbProjectBlock With {
                            .Name = bl.Name,
                            .Text = sb.ToString,
                            .SubIndex = part,
                            .SplitPattern = IIf(part = 0, bl.SplitPattern, "")
                            })
                    End If
                End If
            Next
            Dim tot As Integer = 0
            ' Walks backwards, so each chapter's last part, which has the highest SubIndex, sets
            ' the count for all its parts. SubIndex 0, 1 and 2 all get SubCount 3.
            For i = bls.Count - 1 To 0 Step -1
                If tot = 0 Then tot = bls(i).SubIndex
                bls(i).SubCount = tot + 1
                If bls(i).SubIndex = 0 Then tot = 0
            Next
            proj.Blocks = bls
        End If
        i = 0
    End Sub
End Class
End Namespace
