' Provides string helpers: regex-driven splitting and rewriting of text, XML escaping and
' unescaping, Cyrillic-to-Latin transliteration, cleanup and shortening of file names and paths,
' XML node and attribute lookups with defaults, and zero padding of numbers. The ForEachRegex
' family walks a source string in order and hands each match to one callback and each stretch of
' text between matches to another, or builds a new string from the callback results. TaggedMatch
' lets matches from several patterns be merged into one list, told apart by Tag and sorted by
' position before being walked by the TaggedMatch overloads. The only shared state is the
' read-only path regex used by TruncateFileName.
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.IO
Imports System.Xml

Namespace belvinia
Module kbStringFunctions
    ''' <summary>
    ''' Callback that receives the whole Match, so it can read groups, position and value, and
    ''' returns the replacement text.
    ''' </summary>
    Public Delegate Function ProcessMatch(ByVal InputString As Match) As String
    ''' <summary>
    ''' Callback that receives only the matched text and returns its replacement.
    ''' </summary>
    Public Delegate Function ProcessString(ByVal InputString As String) As String
    ''' <summary>
    ''' Snapshot of one match, or of one group within a match, plus a caller-chosen Tag, so matches
    ''' from different patterns can be held in one list and sorted by position.
    ''' </summary>
    Friend Class TaggedMatch
        Implements IComparable(Of TaggedMatch)

        Public Tag As String
        Public Value As String  'keep as string only
        Public Function CompareTo(ByVal other As kbStringFunctions.TaggedMatch) As Integer Implements System.IComparable(Of kbStringFunctions.TaggedMatch).CompareTo
            ' Subtraction is safe here because regex indexes are never negative; a list sorted
            ' with this ascends by start position.
            Return Me.Index - other.Index    'sort by regex captured index, so we can process string segments serially
        End Function

        Public Sub New(ByVal m As Match, ByVal Tag As String)
            Me.Tag = Tag
            Me.Index = m.Index
            Me.Length = m.Length
            Me.Value = m.Value
        End Sub
        ''' <summary>
        ''' Takes position, length and text from group g instead of the whole match, so only that
        ''' group is later treated as the matched segment.
        ''' </summary>
        Public Sub New(ByVal m As Match, ByVal g As Integer, ByVal Tag As String)
            Me.Tag = Tag
            Me.Index = m.Groups(g).Index
            Me.Length = m.Groups(g).Length
            Me.Value = m.Groups(g).Value
        End Sub
        ''' <summary>
        ''' Adds one tagged entry per match, leaving the list unsorted; when several collections are
        ''' appended, the caller must sort before walking.
        ''' </summary>
        Friend Shared Sub AppendList(ByVal l As ICollection(Of TaggedMatch), ByVal mc As MatchCollection, ByVal Tag As String)
            For Each m As Match In mc
                l.Add(New TaggedMatch(m, Tag))
            Next
        End Sub
        Friend Shared Sub AppendList(ByVal l As ICollection(Of TaggedMatch), ByVal mc As MatchCollection, ByVal g As Integer, ByVal Tag As String)
            For Each m As Match In mc
                l.Add(New TaggedMatch(m, g, Tag))
            Next
        End Sub

        Public Index As Integer 'captured position in it's input string 
        Public Length As Integer 'captured length
    End Class

    ''' <summary>
    ''' Group 1 is the directory up to the last backslash, group 2 the basename and group 3 the last
    ''' extension. For example, "C:\a\b.c.mp3" gives "C:\a\", "b.c" and ".mp3". A name without a
    ''' backslash leaves group 1 empty, and a name without an extension leaves group 3 empty.
    ''' </summary>
    Private pathrgx As New Regex("^(.*\\)?([^\\]+?)(\.[^\.]+)?$")

    ''' <summary>
    ''' Does nothing at all for a null or empty source, so neither callback runs.
    ''' </summary>
    Public Sub ForEachRegex(ByVal src As String, ByVal pat As String, ByVal MatchAction As Action(Of Match), ByVal TextAction As Action(Of String), Optional ByVal RegOpt As RegexOptions = RegexOptions.None)
        If String.IsNullOrEmpty(src) Then Return
        Dim mc As MatchCollection = Regex.Matches(src, pat, RegOpt)
        ForEachRegex(src, mc, MatchAction, TextAction)
    End Sub
    ''' <summary>
    ''' Walks matches left to right. For example "a1b22" with pattern \d+ gives text "a", match "1",
    ''' text "b", match "22", and no trailing text. Gap text is only reported when non-empty, so
    ''' adjacent matches produce no empty TextAction call. With no matches, the whole source goes to
    ''' TextAction, even when it is empty.
    ''' </summary>
    Public Sub ForEachRegex(ByVal src As String, ByVal mc As MatchCollection, ByVal MatchAction As Action(Of Match), ByVal TextAction As Action(Of String))
        If mc.Count = 0 Then TextAction.Invoke(src) : Return
        Dim startIdx As Integer = 0
        For Each m As Match In mc
            If m.Index > startIdx Then
                TextAction.Invoke(src.Substring(startIdx, m.Index - startIdx))
            End If
            startIdx = m.Index + m.Length
            MatchAction(m)
        Next
        If startIdx < src.Length Then TextAction.Invoke(src.Substring(startIdx, src.Length - startIdx))
    End Sub
    ''' <summary>
    ''' Expects entries sorted by Index and not overlapping. An entry starting inside an earlier one
    ''' gets no gap text before it. The sequence is counted and then enumerated, so it must be
    ''' readable twice.
    ''' </summary>
    Public Sub ForEachRegex(ByVal src As String, ByVal mc As IEnumerable(Of TaggedMatch), ByVal MatchAction As Action(Of TaggedMatch), ByVal TextAction As Action(Of String))
        If mc.Count = 0 Then TextAction.Invoke(src) : Return
        Dim startIdx As Integer = 0
        For Each m As TaggedMatch In mc
            If m.Index > startIdx Then
                TextAction.Invoke(src.Substring(startIdx, m.Index - startIdx))
            End If
            startIdx = m.Index + m.Length
            MatchAction(m)
        Next
        If startIdx < src.Length Then TextAction.Invoke(src.Substring(startIdx, src.Length - startIdx))
    End Sub
    ''' <summary>
    ''' MatchAction returns the index where gap text resumes instead of the end of the match.
    ''' Returning m.Index + m.Length + 1 swallows one character after the match, and a larger value
    ''' skips entries that start before it, because their gap test fails.
    ''' </summary>
    Public Sub ForEachRegex3(ByVal src As String, ByVal mc As IEnumerable(Of TaggedMatch), ByVal MatchAction As Func(Of TaggedMatch, Integer), ByVal TextAction As Action(Of String))
        If mc.Count = 0 Then TextAction.Invoke(src) : Return
        Dim startIdx As Integer = 0
        For Each m As TaggedMatch In mc
            If m.Index > startIdx Then
                TextAction.Invoke(src.Substring(startIdx, m.Index - startIdx))
            End If
            startIdx = MatchAction(m)
        Next
        If startIdx < src.Length Then TextAction.Invoke(src.Substring(startIdx, src.Length - startIdx))
    End Sub
    ''' <summary>
    ''' Rebuilds the string with each match replaced by f(m) and the text between matches copied
    ''' unchanged. A null or empty source yields "".
    ''' </summary>
    Public Function ForEachRegex(ByVal src As String, ByVal pat As String, ByRef f As ProcessMatch, Optional ByVal RegOpt As RegexOptions = RegexOptions.None) As String
        If String.IsNullOrEmpty(src) Then Return ""
        Dim sb As New StringBuilder
        Dim mc As MatchCollection = Regex.Matches(src, pat, RegOpt)
        Dim startIdx As Integer = 0
        For Each m As Match In mc
            If m.Index > startIdx Then
                sb.Append(src.Substring(startIdx, m.Index - startIdx))
            End If
            startIdx = m.Index + m.Length

            sb.Append(f(m))
        Next
        If startIdx < src.Length Then sb.Append(src.Substring(startIdx, src.Length - startIdx))
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Same rebuild, but f sees only the matched text. For example "a1b22" with \d+ and f wrapping
    ''' its input in brackets gives "a[1]b[22]".
    ''' </summary>
    Public Function ForEachRegex(ByVal src As String, ByVal pat As String, ByRef f As ProcessString, Optional ByVal RegOpt As RegexOptions = RegexOptions.None) As String
        If String.IsNullOrEmpty(src) Then Return ""
        Dim sb As New StringBuilder
        Dim mc As MatchCollection = Regex.Matches(src, pat, RegOpt)
        Dim startIdx As Integer = 0
        For Each m As Match In mc
            If m.Index > startIdx Then
                sb.Append(src.Substring(startIdx, m.Index - startIdx))
            End If
            startIdx = m.Index + m.Length
            sb.Append(f(m.Value))
        Next
        If startIdx < src.Length Then sb.Append(src.Substring(startIdx, src.Length - startIdx))
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Same as the pattern overloads but uses a prebuilt Regex, so its options and any compiled
    ''' form are reused across calls.
    ''' </summary>
    Public Function ForEachRegex(ByVal src As String, ByVal rgx As Regex, ByRef f As ProcessString) As String
        If String.IsNullOrEmpty(src) Then Return ""
        Dim sb As New StringBuilder
        Dim mc As MatchCollection = rgx.Matches(src)
        Dim startIdx As Integer = 0
        For Each m As Match In mc
            If m.Index > startIdx Then
                sb.Append(src.Substring(startIdx, m.Index - startIdx))
            End If
            startIdx = m.Index + m.Length
            sb.Append(f(m.Value))
        Next
        If startIdx < src.Length Then sb.Append(src.Substring(startIdx, src.Length - startIdx))
        Return sb.ToString
    End Function
    Public Function ForEachRegex(ByVal src As String, ByVal rgx As Regex, ByRef f As ProcessMatch) As String
        If String.IsNullOrEmpty(src) Then Return ""
        Dim sb As New StringBuilder
        Dim mc As MatchCollection = rgx.Matches(src)
        Dim startIdx As Integer = 0
        For Each m As Match In mc
            If m.Index > startIdx Then
                sb.Append(src.Substring(startIdx, m.Index - startIdx))
            End If
            startIdx = m.Index + m.Length
            sb.Append(f(m))
        Next
        If startIdx < src.Length Then sb.Append(src.Substring(startIdx, src.Length - startIdx))
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Wraps every match in the two inserts and leaves the rest untouched. For example pattern \d+
    ''' on "x12y" with "&lt;b&gt;" and "&lt;/b&gt;" gives "x&lt;b&gt;12&lt;/b&gt;y". startIdx starts
    ''' at 0 by default, and the final Append copies whatever follows the last match.
    ''' </summary>
    Public Function RegexEnclose(ByVal Pattern As String, ByVal SourceText As String, ByVal InsertBefore As String, ByVal InsertAfter As String) As String
        Dim sb As New StringBuilder
        Dim mc As MatchCollection = Regex.Matches(SourceText, Pattern)
        Dim startIdx As Integer
        For Each m As Match In mc
            sb.Append(SourceText, startIdx, m.Index - startIdx)
            sb.Append(InsertBefore)
            sb.Append(m.Value)
            sb.Append(InsertAfter)
            startIdx = m.Index + m.Length
        Next
        sb.Append(SourceText, startIdx, SourceText.Length - startIdx)
        Return sb.ToString
    End Function
    Public Const MAX_FILENAME_LENGTH As Integer = 259
    ''' <summary>
    ''' Escapes plain text for use as XML content by writing it as a text node with no surrounding
    ''' element.
    ''' </summary>
    Public Function XMLTextToEntity(ByVal xm As String) As String
        Dim s As New StringBuilder
        Dim w As New StringWriter(s)
        Dim xw As New XmlTextWriter(w)
        ' WriteString escapes markup characters such as '&' and '<', e.g. "a<b" becomes "a&lt;b".
        xw.WriteString(xm)
        ' Closing the writer flushes its buffered output into the StringBuilder; reading s before
        ' this could miss text.
        xw.Close()
        w.Close()
        Return s.ToString
    End Function
    ''' <summary>
    ''' Escapes in another way: assigning InnerText to a detached element stores it as text, and
    ''' InnerXml returns it serialized with markup characters escaped.
    ''' </summary>
    Public Function XMLTextToEntity1(ByVal xm As String) As String
        Dim xd As New XmlDocument
        Dim xn As XmlNode = xd.CreateNode(XmlNodeType.Element, "tmp", "")
        xn.InnerText = xm
        Return xn.InnerXml

    End Function
    ''' <summary>
    ''' Parses the input as element content and returns only its text. Entities are decoded and tags
    ''' are dropped, so "a&lt;b&gt;c&lt;/b&gt;" gives "ac". Input that is not well-formed markup
    ''' makes the InnerXml assignment throw.
    ''' </summary>
    Public Function XMLEntityToText(ByVal xm As String) As String
        Dim xd As New XmlDocument
        Dim xn As XmlNode = xd.CreateNode(XmlNodeType.Element, "tmp", "")
        xn.InnerXml = xm
        Return xn.InnerText

    End Function
    ''' <summary>
    ''' Replaces a fixed set of entity names with plain string replacement, without an XML parser,
    ''' so malformed markup does not throw. Because &amp;amp; is replaced first, "&amp;amp;lt;"
    ''' becomes "&amp;lt;" and then "&lt;", which decodes one more level. &amp;lsaquo; and
    ''' &amp;rsaquo; are mapped to plain angle brackets.
    ''' </summary>
    Public Function XMLEntityToText2(ByVal xm As String) As String 'apply XMLEntityToText recurrently
        Dim r = xm
        'should appear in descending order
        r = Replace(r, "&amp;", "&")
        r = Replace(r, "&lt;", "<")
        r = Replace(r, "&gt;", ">")
        r = Replace(r, "&apos;", "'")
        r = Replace(r, "&quot;", """")
        r = Replace(r, "&lsaquo;", "<")
        r = Replace(r, "&rsaquo;", ">")
        r = Replace(r, "&frasl;", "/")
        Return r
    End Function

    ''' <summary>
    ''' Transliterates Cyrillic letters to Latin, one capital and one lowercase mapping per letter.
    ''' Multi-letter results keep the case of the source, so the capital letter gives "ZH" and the
    ''' small one "zh". Both hard and soft signs become "_". Any other character passes through
    ''' unchanged.
    ''' </summary>
    Public Function Translit(ByVal Sourcestring As String) As String
        Dim result = Sourcestring
        result = Replace(result, "А", "A")
        result = Replace(result, "Б", "B")
        result = Replace(result, "В", "V")
        result = Replace(result, "Г", "G")
        result = Replace(result, "Д", "D")
        result = Replace(result, "Е", "E")
        result = Replace(result, "Ё", "YO")
        result = Replace(result, "Ж", "ZH")
        result = Replace(result, "З", "Z")
        result = Replace(result, "И", "I")
        result = Replace(result, "Й", "J")
        result = Replace(result, "К", "K")
        result = Replace(result, "Л", "L")
        result = Replace(result, "М", "M")
        result = Replace(result, "Н", "N")
        result = Replace(result, "О", "O")
        result = Replace(result, "П", "P")
        result = Replace(result, "Р", "R")
        result = Replace(result, "С", "S")
        result = Replace(result, "Т", "T")
        result = Replace(result, "У", "U")
        result = Replace(result, "Ф", "F")
        result = Replace(result, "Х", "H")
        result = Replace(result, "Ц", "C")
        result = Replace(result, "Ч", "CH")
        result = Replace(result, "Ш", "SH")
        result = Replace(result, "Щ", "SHH")
        result = Replace(result, "Ъ", "_")
        result = Replace(result, "Ы", "Y")
        result = Replace(result, "Ь", "_")
        result = Replace(result, "Э", "E")
        result = Replace(result, "Ю", "YU")
        result = Replace(result, "Я", "YA")
        result = Replace(result, "а", "a")
        result = Replace(result, "б", "b")
        result = Replace(result, "в", "v")
        result = Replace(result, "г", "g")
        result = Replace(result, "д", "d")
        result = Replace(result, "е", "e")
        result = Replace(result, "ё", "yo")
        result = Replace(result, "ж", "zh")
        result = Replace(result, "з", "z")
        result = Replace(result, "и", "i")
        result = Replace(result, "й", "j")
        result = Replace(result, "к", "k")
        result = Replace(result, "л", "l")
        result = Replace(result, "м", "m")
        result = Replace(result, "н", "n")
        result = Replace(result, "о", "o")
        result = Replace(result, "п", "p")
        result = Replace(result, "р", "r")
        result = Replace(result, "с", "s")
        result = Replace(result, "т", "t")
        result = Replace(result, "у", "u")
        result = Replace(result, "ф", "f")
        result = Replace(result, "х", "h")
        result = Replace(result, "ц", "c")
        result = Replace(result, "ч", "ch")
        result = Replace(result, "ш", "sh")
        result = Replace(result, "щ", "shh")
        result = Replace(result, "ъ", "_")
        result = Replace(result, "ы", "y")
        result = Replace(result, "ь", "_")
        result = Replace(result, "э", "e")
        result = Replace(result, "ю", "yu")
        result = Replace(result, "я", "ya")
        Return result
    End Function
    ''' <summary>
    ''' Shortens a path in two stages. First, every directory segment longer than 248 characters
    ''' becomes its first 247 characters plus "~", while the last segment is left alone. Then, if
    ''' the joined path is still longer than maxlen, the whole path is cut so the result is exactly
    ''' maxlen long.
    ''' </summary>
    Public Function TrimLongFileName(ByVal s As String, Optional ByVal maxlen As Integer = MAX_FILENAME_LENGTH, Optional ByVal noext As Boolean = False) As String
        Dim r As String
        Dim sp() As String = Split(s, Path.DirectorySeparatorChar)
        For i = 0 To sp.Length - 2
            If sp(i).Length > 248 Then
                sp(i) = sp(i).Substring(0, 247) & "~"
            End If
        Next
        r = Join(sp, Path.DirectorySeparatorChar)
        If r.Length > maxlen Then
            If noext Then
                ' maxlen - 1 characters plus "~" gives exactly maxlen.
                r = r.Substring(0, maxlen - 1) & "~"
            Else
                Dim ext As String, fname As String
                ' The extension is the text after the last dot in the last segment. With maxlen
                ' 259 and "mp3", the first 254 characters of the whole path are kept and "~.mp3"
                ' is appended, for 259 in total.
                Dim fn() As String = Split(sp.Last, ".")
                ext = fn.Last
                fname = r.Substring(0, maxlen - 2 - ext.Length)
                r = fname & "~" & "." & ext
            End If
        End If
        Return r
    End Function

    ''' <summary>
    ''' Returns paths shorter than MAX_FILENAME_LENGTH unchanged; otherwise it shortens only the
    ''' basename, keeping the directory and extension whole.
    ''' </summary>
    Public Function TruncateFileName(ByVal fullfilename As String) As String
        If fullfilename.Length < MAX_FILENAME_LENGTH Then Return fullfilename
        Dim extralen = fullfilename.Length - MAX_FILENAME_LENGTH
        Dim m = pathrgx.Match(fullfilename)
        Dim dirpath = m.Groups(1).Value, basename = m.Groups(2).Value, ext = m.Groups(3).Value
        ' Removes as many characters as the path is over the limit. For example, a path 265 long
        ' has extralen 6, so a 10-character basename keeps 4. The basename never drops below 3
        ' characters, and that floor takes priority over the limit.
        basename = Left$(basename, Math.Max(basename.Length - extralen, 3))
        Return IO.Path.Combine(dirpath, basename & ext)
    End Function
    ''' <summary>
    ''' Makes a single file-name component. "*" is turned into "+" before the invalid-character pass
    ''' so it is not also turned into "_". For example "a,,b*.." becomes "a,,b+..", then "a__b+..",
    ''' then "a_b+..", and finally "a_b+".
    ''' </summary>
    Public Function validFileName(ByVal fn As String) As String
        If String.IsNullOrEmpty(fn) Then Return ""
        fn = fn.Replace("*"c, "+"c)
        For Each c As Char In Path.GetInvalidFileNameChars
            fn = fn.Replace(c, "_"c)
        Next
        For Each c As Char In Path.GetInvalidPathChars
            fn = fn.Replace(c, "_"c)
        Next
        fn = fn.Replace(",", "_")
        ' Collapses the runs of underscores produced by the replacements above into one.
        fn = Regex.Replace(fn, "_+", "_")
        Const MaxLength = 240
        If fn.Length > MaxLength Then fn = fn.Substring(0, MaxLength)
        ' Strips trailing dots after truncation, but the length check keeps a lone "." as is.
        While fn.Length > 1 AndAlso fn.EndsWith("."c)
            fn = fn.Substring(0, fn.Length - 1)
        End While
        Return fn

    End Function
    ''' <summary>
    ''' A drive prefix such as "C:\" or a leading "\\" is set aside first, so its colon and
    ''' backslashes survive the cleanup of the rest. For example "C:\a::b\\\\c*" gives prefix "C:\"
    ''' and rest "a__b\\\\c+", then "a_b\c+", and the result is "C:\a_b\c+".
    ''' </summary>
    Public Function validPath(ByVal fn As String) As String    'new scheme: assume relative path if first 3 chars are not like letter:\   OR \\
        If String.IsNullOrEmpty(fn) Then Return ""
        Dim p As String = ""
        If Regex.IsMatch(fn, "^[A-z]:\\") Then
            p = fn.Substring(0, 3)
            fn = fn.Substring(3)
        ElseIf fn.StartsWith("\\") Then
            p = "\\"
            fn = fn.Substring(2)
        End If
        fn = fn.Replace(":"c, "_"c)
        fn = fn.Replace("*"c, "+"c)
        For Each c As Char In Path.GetInvalidFileNameChars
            ' The backslash is skipped here so directory separators survive, even though it is
            ' invalid in a file name.
            If c = "\"c Then Continue For
            fn = fn.Replace(c, "_"c)
        Next
        For Each c As Char In Path.GetInvalidPathChars
            fn = fn.Replace(c, "_"c)
        Next
        fn = Regex.Replace(fn, "_+", "_")
        ' Collapses repeated separators so empty segments do not appear in the split below.
        fn = Regex.Replace(fn, "\\+", "\")
        Dim Maxlength = 240
        Dim str() = Split(fn, "\")
        ' Each segment is capped at 240 characters separately; the total length is not limited.
        For i = 0 To str.Length - 1
            If str(i).Length > Maxlength Then str(i) = str(i).Substring(0, Maxlength)
        Next
        fn = Join(str, "\")
        Return p & fn

    End Function

    ''' <summary>
    ''' Returns DefVal when the node is missing or its text is empty or only whitespace; otherwise
    ''' it returns the text exactly as stored, without trimming.
    ''' </summary>
    Friend Function TryGetXmlText(ByRef x As XmlDocument, ByVal xpath As String, ByRef nsmgr As XmlNamespaceManager, Optional ByVal DefVal As String = "") As String
        Dim val = x.SelectSingleNode(xpath, nsmgr)
        If val Is Nothing OrElse String.IsNullOrWhiteSpace(val.InnerText) Then Return DefVal
        Return val.InnerText
    End Function
    Friend Function TryGetXmlText(ByRef x As XmlDocument, ByVal xpath As String, Optional ByVal DefVal As String = "") As String
        Dim val = x.SelectSingleNode(xpath)
        If val Is Nothing OrElse String.IsNullOrWhiteSpace(val.InnerText) Then Return DefVal
        Return val.InnerText
    End Function

    ''' <summary>
    ''' Unlike TryGetXmlText, an attribute that is present but empty returns "" rather than DefVal;
    ''' only a missing node or a missing attribute falls back.
    ''' </summary>
    Friend Function TryGetXmlAttrib(ByRef x As XmlDocument, ByVal xpath As String, ByVal attrib As String, Optional ByVal DefVal As String = "") As String
        Dim val As XmlNode = x.SelectSingleNode(xpath)
        If val Is Nothing Then Return DefVal
        Dim attr As XmlNode = val.Attributes(attrib)
        If attr Is Nothing Then Return DefVal
        Return attr.InnerText
    End Function
    Friend Function TryGetXmlAttrib(ByRef x As XmlNode, ByVal xpath As String, ByVal attrib As String, Optional ByVal DefVal As String = "") As String
        Dim val As XmlNode = x.SelectSingleNode(xpath)
        If val Is Nothing Then Return DefVal
        Dim attr As XmlNode = val.Attributes(attrib)
        If attr Is Nothing Then Return DefVal
        Return attr.InnerText
    End Function
    ''' <summary>
    ''' Reads the attribute straight from the given node without an XPath; a null node returns
    ''' DefVal.
    ''' </summary>
    Friend Function TryGetXmlAttrib(ByRef x As XmlNode, ByVal attrib As String, Optional ByVal DefVal As String = "") As String    'get all
        Dim val As XmlNode = x
        If val Is Nothing Then Return DefVal
        Dim attr As XmlNode = val.Attributes(attrib)
        If attr Is Nothing Then Return DefVal
        Return attr.InnerText
    End Function

    Friend Function TryGetXmlText(ByRef x As XmlNode, ByVal xpath As String, ByRef nsmgr As XmlNamespaceManager, Optional ByVal DefVal As String = "") As String
        Dim val = x.SelectSingleNode(xpath, nsmgr)
        If val Is Nothing OrElse String.IsNullOrWhiteSpace(val.InnerText) Then Return DefVal
        Return val.InnerText
    End Function
    Friend Function TryGetXmlText(ByRef x As XmlNode, ByVal xpath As String, Optional ByVal DefVal As String = "") As String
        Dim val = x.SelectSingleNode(xpath)
        If val Is Nothing OrElse String.IsNullOrWhiteSpace(val.InnerText) Then Return DefVal
        Return val.InnerText
    End Function

    ''' <summary>
    ''' Pads to the digit count of maxvalue, so the numbers in a run line up. For example value 7
    ''' with max 120 gives width 3 and "007".
    ''' </summary>
    Friend Function ZeroAlignToMax(ByVal value As Integer, ByVal maxvalue As Integer)
        Dim zero As Integer = maxvalue.ToString.Length
        Return ZeroAlign(value, zero)
    End Function
    ''' <summary>
    ''' Only pads. A value already as long as count or longer, such as 1234 with count 2, is
    ''' returned unchanged.
    ''' </summary>
    Friend Function ZeroAlign(ByVal value As Integer, ByVal count As Integer) As String 'get value and "0" count. returns like "005", "00127", "0", etc
        Dim r As String = value.ToString
        If r.Length < count Then r = StrDup(count - r.Length, "0"c) & r
        Return r
    End Function
End Module
End Namespace
