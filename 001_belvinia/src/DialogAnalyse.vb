Imports System.Text.RegularExpressions
Namespace belvinia
''' <summary>
''' Holds one rule as public fields, keeping the raw pattern text, a compiled Regex and its options
''' side by side; nothing in this class fills or checks them.
''' </summary>
Public Class DicRule
    Public Pattern As String
    Public RegExPattern As Regex
    Public Result As String
    Public RegExOpt As RegexOptions
    Public WordType As Integer
    Public mode As Integer
    Public order As Integer
    Public dicfile As String
    Public rawPattern As String
    Public IsNumeric As Boolean
    Public MatchOffset As Integer ' mod for match primitive
    Public MatchLenOffset As Integer
End Class

''' <summary>
''' Turns plain text with light inline tags into a TTSprompt: each input line becomes a paragraph,
''' dialog lines are cut into speech and author parts with alternating styles, and inline spans
''' become foreign-language, formatting, image and hyperlink nodes.
''' </summary>
Class kbDialogAnalyse
    ''' <summary>
    ''' Picks the style for each part of a dialog line. Parts alternate speech style, Author, speech
    ''' style, and Reset flips the speech style between Direct and DirectAlt. Consecutive dialog
    ''' lines therefore alternate voices: the first line gives Direct, Author, Direct; the next
    ''' gives DirectAlt, Author, DirectAlt.
    ''' </summary>
    Private Class DialogStyleSelector
        ''' <summary>
        ''' Speech style for the current dialog line; only Reset changes it.
        ''' </summary>
        Dim Dstyle As kbTTS.SpeechStyleType = kbTTS.SpeechStyleType.Direct
        Public ReadOnly Property Current As kbTTS.SpeechStyleType
            Get
                Return _current
            End Get
        End Property

        Dim _current As kbTTS.SpeechStyleType = kbTTS.SpeechStyleType.Direct
        ''' <summary>
        ''' True means the next MoveNext yields Author, False means it yields the speech style
        ''' again.
        ''' </summary>
        Dim a As Boolean = True
        ''' <summary>
        ''' Always returns True; the caller ignores the result.
        ''' </summary>
        Public Function MoveNext() As Boolean
            If a Then
                _current = kbTTS.SpeechStyleType.Author
                a = False
            Else
                _current = Dstyle
                a = True
            End If
            Return True
        End Function
        ''' <summary>
        ''' Must run after each dialog line, so the next line starts on the other speech style with
        ''' a fresh speech/author alternation.
        ''' </summary>
        Public Sub Reset()
            If Dstyle = kbTTS.SpeechStyleType.Direct Then Dstyle = kbTTS.SpeechStyleType.DirectAlt Else Dstyle = kbTTS.SpeechStyleType.Direct
            _current = Dstyle
            a = True
        End Sub
    End Class

    Private Enum MatchType
        Dialog = 0
        Bilang = 1
        Punctuation = 3
        Format = 4
        Image = 5
        Hyperlink = 6
    End Enum
    ''' <summary>
    ''' Pairs a regex match with its category so matches from several regexes can be merged and
    ''' walked in order of start index.
    ''' </summary>
    Private Class KeyMatch
        Implements IComparable(Of KeyMatch)
        Public Match As Match
        Public MatchType As MatchType
        Public Function CompareTo(ByVal other As KeyMatch) As Integer Implements IComparable(Of KeyMatch).CompareTo
            ' Two matches with the same start index compare as equal.
            Return Match.Index - other.Match.Index
        End Function
        Public Sub New(ByVal m As Match, ByVal MatchType As MatchType)
            Me.MatchType = MatchType
            Me.Match = m
        End Sub
        Friend Shared Sub AppendList(ByVal l As ICollection(Of KeyMatch), ByVal mc As MatchCollection, ByVal MatchType As MatchType)
            For Each m As Match In mc
                l.Add(New KeyMatch(m, MatchType))
            Next
        End Sub
    End Class
    ''' <summary>
    ''' Lookbehind plus a no-space lookahead, so Split cuts after the dash and all its spaces and keeps them in the earlier
    ''' part. For example, "— Hi, — he said." becomes "— Hi, — " and "he said.". A leading dash has
    ''' no punctuation before it and causes no cut.
    ''' </summary>
    Private ReadOnly rxDialogBreak As New Regex("(?<=[\.,!\?:…]\ {1,2}[-–—]\ {1,2})(?!\ )")
    ''' <summary>
    ''' A line counts as dialog when it has at most six leading spaces, then a hyphen, en dash or em
    ''' dash, one or two spaces, up to four tags, and then an uppercase Latin or Cyrillic letter. "—
    ''' Привет" matches, but "—Привет" (no space) and "— привет" (lowercase) do not.
    ''' </summary>
    Private ReadOnly rxDialogBegin As New Regex("^\ {0,6}[-–—]\ {1,2}(?:\ ?</?\w{1,16}>\ ?){0,4}[A-ZА-ЯЁ]")

    ''' <summary>
    ''' When False, every non-empty line takes the narration path.
    ''' </summary>
    Property EnableDialog As Boolean = True
    Property EnableBiLang As Boolean = True

    Private rgPunctuation As New Regex("…|\.|!|\?|,|;|:")
    ''' <summary>
    ''' The match runs from a Latin letter, not one of a tag name, through everything up to the next Cyrillic letter or tag, so
    ''' spaces, digits and punctuation after a Latin word stay in the foreign span.
    ''' </summary>
    Private rgBiLang As New Regex("(?<![A-Za-z]|</?)[A-Za-z]+[^А-Яа-яЁё<]*")
    ''' <summary>
    ''' Case-sensitive, and only these eight exact tags match, so the Select in WriteTextToNode
    ''' handles every value it can receive.
    ''' </summary>
    Private rgFormat As New Regex("<em>|</em>|<b>|</b>|<u>|</u>|<note>|</note>")
    Private rgImg As New Regex("<img>(\d+)</img>")
    ''' <summary>
    ''' Matches either a one-line &lt;a&gt;…&lt;/a&gt; with no tag inside, or a bare URL with one of
    ''' the listed schemes that runs up to whitespace or a parenthesis, so a URL written inside
    ''' brackets stops before ")".
    ''' </summary>
    Private rgHyperlink As New Regex("<a>[^<\r\n]+</a>|(?:ftp|file|https?):///?[^\s()]+")
    ''' <summary>
    ''' Group 1 is the opening bracket and group 2 the closing one. The content may hold only word
    ''' characters, whitespace and the listed punctuation, so a bracket containing "!" or another
    ''' bracket does not match and gets no style. The three regexes below follow the same scheme.
    ''' </summary>
    Private rgBrackets As New Regex("(\()(?:[\w\s\.\?,;:\-]+?)(\))")
    Private rgSBrackets As New Regex("(\[)(?:[\w\s\.\?,;:\-]+?)(\])")
    Private rgQuotes2 As New Regex("("")(?:[\w\s\d\.\?,;:\-]+?)("")")
    Private rgQuotes3 As New Regex("(«)(?:[\w\s\d\.\?,;:\-]+?)(»)")
    ''' <summary>
    ''' Instance state shared by recursive WriteTextToNode calls. Push and Pop are paired, so the
    ''' stack is empty again after each top-level call returns.
    ''' </summary>
    Private Style As New Stack(Of kbTTS.SpeechStyleType)


    Friend Function AnalyseString(ByVal inpstring) As kbTTS.TTSprompt
        Dim xdoc As New kbTTS.TTSprompt
        AnalyseString(inpstring, xdoc)
        Return xdoc
    End Function
    ''' <summary>
    ''' Wraps the whole output in a Block style. A null input becomes "", which gives one empty
    ''' line, so the result is a paragraph and one pause inside the Block.
    ''' </summary>
    Sub AnalyseString(ByVal inpstring As String, ByVal b As kbTTS.TTSprompt)
        ' \r\n is tried first, so a CRLF counts as one break and does not produce an extra empty
        ' line.
        Dim a() As String = Regex.Split(If(inpstring, ""), "\r\n|\r|\n")
        b.WriteStyle(kbTTS.SpeechStyleType.Block, True)
        ' Created per call, so the first dialog line of every call starts with Direct.
        Dim ds As New DialogStyleSelector
        Dim EmptyLineCount As Integer = 0
        For Each line As String In a
            line = CleanUp(line)
            ' Every blank line writes a paragraph, but only the first of a run writes the
            ' "emptyline" pause. Three blank lines give three paragraphs and one pause; any text
            ' line resets the count.
            If String.IsNullOrWhiteSpace(line) Then
                b.WriteParagraph()
                If EmptyLineCount = 0 Then b.WritePause("emptyline")
                EmptyLineCount += 1
                Continue For
            End If

            If EnableDialog AndAlso rxDialogBegin.IsMatch(line) Then 'is dialog
                b.WriteParagraph()
                b.WriteStyle(kbTTS.SpeechStyleType.Dialog, True)
                EmptyLineCount = 0
                ' "— Hi, — he said. — Bye." splits into "— Hi, — ", "he said. — " and "Bye.",
                ' which get Direct, Author and Direct.
                Dim dp() As String = rxDialogBreak.Split(line)
                For Each p As String In dp
                    ' Current is read before MoveNext, so the first part always gets the speech
                    ' style.
                    b.WriteStyle(ds.Current, True)
                    WriteTextToNode(p, b)
                    b.WriteStyle(ds.Current, False)
                    ds.MoveNext()
                Next
                ds.Reset()
                b.WriteStyle(kbTTS.SpeechStyleType.Dialog, False)
            Else
                b.WriteParagraph()
                EmptyLineCount = 0
                b.WriteStyle(kbTTS.SpeechStyleType.Narration, True)
                WriteTextToNode(line, b)
                b.WriteStyle(kbTTS.SpeechStyleType.Narration, False)
            End If
        Next
        b.WriteStyle(kbTTS.SpeechStyleType.Block, False)

    End Sub
    ''' <summary>
    ''' Shared and usable on any text. It turns tabs and non-breaking spaces into spaces, turns lone
    ''' LF or CR into CRLF, and tidies spacing around periods and dashes so the dialog regexes find
    ''' the spaces they need.
    ''' </summary>
    Shared Function CleanUp(ByVal txt As String) As String
        If String.IsNullOrEmpty(txt) Then Return ""
        Dim s As String = txt
        s = Replace(s, vbTab, " ")
        s = Replace(s, Chr(160), " ")
        ' An LF at the very start has no preceding character, so the lookbehind fails and that LF
        ' stays as it is; the same holds for a trailing CR in the next line.
        s = Regex.Replace(s, "(?<=[^\r])\n", vbCrLf)
        s = Regex.Replace(s, "\r([^\n])", vbCrLf & "$1")

        ' "-_." is a placeholder that shields "- ." from the next replace and is then turned back.
        ' "word ." becomes "word.", while "- ." is kept. A literal "-_." in the input also comes
        ' out as "- .".
        s = Replace(s, "- .", "-_.")
        s = Replace(s, " .", ".")
        s = Replace(s, "-_.", "- .")
        ' Inserts the space that rxDialogBreak needs between punctuation and a dash, e.g. "Hi,-
        ' he" becomes "Hi, - he".
        s = Replace(s, ".- ", ". - ")
        s = Replace(s, ",- ", ", - ")
        s = Replace(s, "!- ", "! - ")
        s = Replace(s, "?- ", "? - ")
        s = Replace(s, Chr(7), Nothing)
        ' Gives a dash at the end of the text the trailing space that the dash patterns expect.
        If Right(s, 2) = " -" Then s = s & " "
        Return s
    End Function
    ''' <summary>
    ''' Text nodes are split on punctuation, bracket and quote matches. Each punctuation mark is
    ''' written and then followed by a pause keyed by that mark, and brackets and quotes open and
    ''' close their styles around the enclosed text. Any other node is copied to output unchanged.
    ''' </summary>
    Sub PuncPauses(ByVal n As kbTTS.TTSprompt.Node, ByVal output As kbTTS.TTSprompt)

        If n.NodeType = kbTTS.TTSprompt.NodeType.text Then
            Dim s As String = CType(n, kbTTS.TTSprompt.NodeText).Text
            ' Makes three dots yield one pause instead of three.
            s = s.Replace("...", "…")
            Dim l As New SortedSet(Of kbStringFunctions.TaggedMatch)
            kbStringFunctions.TaggedMatch.AppendList(l, rgPunctuation.Matches(s), "p")
            ' The 1 and 2 pass the opening and closing capture groups of the same regex with
            ' separate tags. Straight double quotes use the same character on both sides, so only
            ' the tag tells q+ from q-.
            kbStringFunctions.TaggedMatch.AppendList(l, rgBrackets.Matches(s), 1, "(")
            kbStringFunctions.TaggedMatch.AppendList(l, rgBrackets.Matches(s), 2, ")")
            kbStringFunctions.TaggedMatch.AppendList(l, rgSBrackets.Matches(s), 1, "[")
            kbStringFunctions.TaggedMatch.AppendList(l, rgSBrackets.Matches(s), 2, "]")
            kbStringFunctions.TaggedMatch.AppendList(l, rgQuotes2.Matches(s), 1, "q+")
            kbStringFunctions.TaggedMatch.AppendList(l, rgQuotes2.Matches(s), 2, "q-")
            kbStringFunctions.TaggedMatch.AppendList(l, rgQuotes3.Matches(s), 1, "q+")
            kbStringFunctions.TaggedMatch.AppendList(l, rgQuotes3.Matches(s), 2, "q-")


            kbStringFunctions.ForEachRegex(s, l,
                        Sub(m As kbStringFunctions.TaggedMatch)
                            Select Case m.Tag
                                Case "p"
                                    output.WriteText(m.Value)
                                    output.WritePause(m.Value)
                                Case "("
                                    output.WriteStyle(kbTTS.SpeechStyleType.Brackets, True)
                                    output.WriteText(m.Value)
                                Case ")"
                                    output.WriteText(m.Value)
                                    output.WriteStyle(kbTTS.SpeechStyleType.Brackets, False)
                                Case "["
                                    output.WriteStyle(kbTTS.SpeechStyleType.SBrackets, True)
                                    output.WriteText(m.Value)
                                Case "]"
                                    output.WriteText(m.Value)
                                    output.WriteStyle(kbTTS.SpeechStyleType.SBrackets, False)
                                Case "q+"
                                    output.WriteStyle(kbTTS.SpeechStyleType.Quote, True)
                                    output.WriteText(m.Value)
                                Case "q-"
                                    output.WriteText(m.Value)
                                    output.WriteStyle(kbTTS.SpeechStyleType.Quote, False)
                            End Select
                        End Sub,
                        Sub(tt As String)
                            output.WriteText(tt)
                        End Sub)

        Else
            output.Add(n)
        End If

    End Sub
    ''' <summary>
    ''' Walks the merged matches in index order, and maxIdx marks the end of the text already
    ''' written. Text between matches is written plain, and a match that starts inside a span
    ''' already written is skipped. For "see &lt;a&gt;docs&lt;/a&gt; now", "see " becomes Foreign,
    ''' the hyperlink covers 4..14 and hides the Bilang match "docs" at 7, " " is written plain, and
    ''' "now" becomes Foreign.
    ''' </summary>
    Private Sub WriteTextToNode(ByVal t As String, ByVal b As kbTTS.TTSprompt)
        Dim maxIdx As Integer
        ' CompareTo uses only Match.Index, so SortedSet keeps just the first added match per start
        ' index. The AppendList order below therefore sets which type wins: Hyperlink, then Bilang,
        ' Format, Image.
        Dim l As New SortedSet(Of KeyMatch)
        KeyMatch.AppendList(l, rgHyperlink.Matches(t), MatchType.Hyperlink)
        If EnableBiLang Then
            KeyMatch.AppendList(l, rgBiLang.Matches(t), MatchType.Bilang)
        End If
        KeyMatch.AppendList(l, rgFormat.Matches(t), MatchType.Format)
        KeyMatch.AppendList(l, rgImg.Matches(t), MatchType.Image)

        ' With no matches the whole text goes out as one text node.
        If l.Count = 0 Then b.WriteText(t) : Return
        maxIdx = 0
        For Each m As KeyMatch In l
            If m.Match.Index < maxIdx Then Continue For
            Select Case m.MatchType

                Case MatchType.Bilang
                    If m.Match.Index > maxIdx Then
                        b.WriteText(t.Substring(maxIdx, m.Match.Index - maxIdx))
                    End If
                    ' The recursive call finds the same Bilang match at index 0. Because the stack
                    ' top is now Foreign, it writes that match plainly instead of recursing again;
                    ' the other match types inside the span are still handled.
                    If Style.Count = 0 OrElse Style.Peek <> kbTTS.SpeechStyleType.Foreign Then
                        Style.Push(kbTTS.SpeechStyleType.Foreign)
                        b.WriteStyle(kbTTS.SpeechStyleType.Foreign, True)
                        WriteTextToNode(m.Match.Value, b)
                        b.WriteStyle(kbTTS.SpeechStyleType.Foreign, False)
                        Style.Pop()
                    Else
                        b.WriteText(m.Match.Value)
                    End If
                    maxIdx = m.Match.Index + m.Match.Length

                Case MatchType.Format
                    If m.Match.Index > maxIdx Then
                        b.WriteText(t.Substring(maxIdx, m.Match.Index - maxIdx))
                    End If
                    Select Case m.Match.Value
                        Case "<em>"
                            b.WriteStyle(kbTTS.SpeechStyleType.Emphasis, True)
                        Case "</em>"
                            b.WriteStyle(kbTTS.SpeechStyleType.Emphasis, False)
                        Case "<b>"
                            b.WriteStyle(kbTTS.SpeechStyleType.Strong, True)
                        Case "</b>"
                            b.WriteStyle(kbTTS.SpeechStyleType.Strong, False)
                        Case "<u>"
                            b.WriteStyle(kbTTS.SpeechStyleType.Underline, True)
                        Case "</u>"
                            b.WriteStyle(kbTTS.SpeechStyleType.Underline, False)
                        Case "<note>"
                            b.WriteStyle(kbTTS.SpeechStyleType.Note, True)
                        Case "</note>"
                            b.WriteStyle(kbTTS.SpeechStyleType.Note, False)
                    End Select
                    maxIdx = m.Match.Index + m.Match.Length

                Case MatchType.Image
                    If m.Match.Index > maxIdx Then
                        b.WriteText(t.Substring(maxIdx, m.Match.Index - maxIdx))
                    End If
                    b.WriteImage(m.Match.Groups(1).Value)
                    maxIdx = m.Match.Index + m.Match.Length

                Case MatchType.Hyperlink
                    If m.Match.Index > maxIdx Then
                        b.WriteText(t.Substring(maxIdx, m.Match.Index - maxIdx))
                    End If
                    Dim s As String = m.Match.Value
                    ' Strips the <a> and </a> tags and leaves a bare URL unchanged.
                    s = Regex.Replace(s, "</?a>", "", RegexOptions.IgnoreCase)
                    b.WriteHyperLink(s, "", 0)
                    maxIdx = m.Match.Index + m.Match.Length

            End Select

        Next
        ' Writes any text after the last match; if the last match ran to the end, nothing is
        ' written.
        If maxIdx < t.Length Then
            b.WriteText(t.Substring(maxIdx))
        End If

    End Sub
End Class

Class kbPuncPauses


End Class


End Namespace
