' Turns dictionary lines of the form pattern=replacement into Rule objects and hands each one to a
' callback. Load reads lines, parse splits each line and resets the cached rule, and the Rule
' property builds it through ConstructRule on first read after a successful parse. ConstructRule
' decodes prefix markers and edge wildcards into regex anchors. It also marks plain single words
' as optimized, narrows multi-word rules to the part that changes, and escapes the remaining text.
' The three properties are read while each rule is built, so they must be set before loading.
Imports System.Text
Imports System.Text.RegularExpressions

Namespace belvinia.TextProcessing.Dictionary
Class RuleParser
    ''' <summary>
    ''' The greedy first group splits at the last '=': "a=b=c" gives pattern "a=b" and replacement
    ''' "c", and "a=" gives an empty replacement. A line with no '=', or with nothing before its
    ''' only '=', does not match.
    ''' </summary>
    Private Shared rxRule As New Regex("^(.+)=(.+)?$")
    ''' <summary>
    ''' Recognises a numeric directive in a replacement: "#(", then a whole-match, numbered or named
    ''' group reference, then one character from the listed set, then a digit 0 to 4, then ")".
    ''' </summary>
    Private Shared rxIsNumeric As New Regex("#\((\$\&|\$\d+|\$\{[A-z][A-z\d]*\}), *([0-6ИРДВТПирдвтп]), *([0-4])\)")
    Private Shared rxCollocation As New Regex("\S\s\S")
    ''' <summary>
    ''' Characters that keep a plain word rule out of the optimized word lookup.
    ''' </summary>
    Private Shared sSymb() As Char = {" ", ",", ".", vbCr, vbLf, "!", "?",
                          ":", ";", "(", ")", """", "_", "%", "-"}

    ''' <summary>
    ''' RegCache keeps a built Regex on each rule, Optimize lets plain word rules skip regex
    ''' building, and AllowCollocation enables narrowing of multi-word rules.
    ''' </summary>
    Property RegCache As Boolean = False
    Property Optimize As Boolean = True
    Property AllowCollocation As Boolean = True


    Public Sub Load(ByVal DicFiles() As String, ByVal cb As Action(Of Rule))
        For Each Dic As String In DicFiles
            Load(Dic, cb)
        Next
    End Sub

    Public Sub Load(ByVal SourceFile As String, ByVal cb As Action(Of Rule))
        ' Encoding.Default is used unless the file starts with a byte order mark, which the True
        ' argument lets the reader detect.
        Using Stream As New IO.StreamReader(SourceFile, Text.Encoding.Default, True)
            Load(Stream, cb, SourceFile)
        End Using
    End Sub

    Public Sub Load(ByVal Source As IO.TextReader, ByVal cb As Action(Of Rule), Optional Filename As String = "")
        Dim RuleString As String = Source.ReadLine()
        While Not RuleString Is Nothing
            ' Reading Rule twice below returns the same object, because the property caches it
            ' until the next parse.
            If parse(RuleString) Then
                Rule.DicFile = Filename
                cb.Invoke(Rule)
            End If
            RuleString = Source.ReadLine()
        End While
    End Sub


    Private _success As Boolean = False
    Private _Rule As Rule = Nothing
    ''' <summary>
    ''' Clearing _Rule here means the next read of Rule builds from this line's values rather than
    ''' the previous line's.
    ''' </summary>
    Public Function parse(ByVal RuleString As String) As Boolean
        Dim rxr As Match = rxRule.Match(RuleString)
        _Rule = Nothing
        If rxr.Success Then
            Pattern = rxr.Groups(1).Value
            ' A missing replacement group gives an empty string.
            Replacement = rxr.Groups(2).Value
            _success = True
        Else
            _success = False
        End If

        Return _success
    End Function

    Private _Pattern As String
    Public Property Pattern() As String
        Get
            Return _Pattern
        End Get
        Set(ByVal value As String)
            _Pattern = value
        End Set
    End Property

    Private _Replacement As String
    Public Property Replacement() As String
        Get
            Return _Replacement
        End Get
        Set(ByVal value As String)
            _Replacement = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing after a failed parse or before any parse.
    ''' </summary>
    Public ReadOnly Property Rule As Rule
        Get
            If _success Then
                If _Rule Is Nothing Then
                    _Rule = ConstructRule()
                End If
                Return _Rule
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private Function ConstructRule() As Rule
        If String.IsNullOrEmpty(Pattern) Then Pattern = ""
        If String.IsNullOrEmpty(Replacement) Then Replacement = ""

        Dim tmp As Integer, e As Exception, GrI As Integer
        Dim Rule As New Rule
        Dim PrefixExpression As String = "(?<=(\W|^))"
        Dim PostfixExpression As String = "(?=(\W|$))"
        Dim NumericRuleBool As Boolean = False

        ' rawPattern keeps the text as written, prefixes included; duplicate checks and editor
        ' lookups compare on it.
        Rule.rawPattern = Pattern
        Rule.Pattern = Pattern
        Rule.Result = Replacement

        ' A leading '#' marks a raw regex rule; a lone "#" stays a plain pattern.
        If Rule.Pattern.Length > 1 AndAlso Rule.Pattern.StartsWith("#") Then
            NumericRuleBool = True
            Rule.Pattern = Rule.Pattern.Substring(1)
        End If


        ' A leading \# escapes the marker, leaving a pattern that starts with a literal '#'.
        If Rule.Pattern.StartsWith("\#") Then
            Rule.Pattern = Rule.Pattern.Substring(1)
        End If


        If NumericRuleBool Then 'Numeric rule
            Rule.IsNumeric = rxIsNumeric.IsMatch(Rule.Result)
            Rule.RegExOptions = RegularExpressions.RegexOptions.None
            Try
                ' Building the Regex checks its syntax, and a bad pattern lands in Err; without
                ' RegCache the object is dropped after the check. Raw regex rules always run
                ' case-sensitive.
                Rule.PatternRegEx = New RegularExpressions.Regex(Rule.Pattern)
                If Not RegCache Then Rule.PatternRegEx = Nothing
            Catch ex As Exception
                e = ex
                Rule.PatternRegEx = Nothing
                Rule.Err = e
            End Try
        Else
            Rule.IsNumeric = False
            ' Tab characters are stripped from the replacement of plain rules.
            Rule.Result = Replace(Rule.Result, vbTab, "")


            ' A '$' prefix makes a plain rule case-sensitive, \$ escapes that marker, and a
            ' leading \\ is reduced to one backslash.
            If Rule.Pattern.Length > 1 AndAlso Rule.Pattern.StartsWith("$") Then
                Rule.IgnoreCase = False
                Rule.Pattern = Rule.Pattern.Substring(1)
            Else
                Rule.IgnoreCase = True
            End If

            If Rule.Pattern.StartsWith("\$") Then
                Rule.Pattern = Rule.Pattern.Substring(1)
            End If


            If Rule.Pattern.StartsWith("\\") Then
                Rule.Pattern = Rule.Pattern.Substring(1)
            End If

            ' A blank pattern returns early with Err set, so RuleCollection.Add drops it unless
            ' errors are allowed.
            If String.IsNullOrWhiteSpace(Rule.Pattern) Then
                Rule.Err = New Exception("Pattern is empty")
                Return Rule
            End If

            ' Edge markers choose the anchors: '*' adds no boundary at that edge, '&' requires the
            ' match to continue a word (\B), and a plain edge gets \b when its character is a word
            ' character. For example, "cat*" is type 1 and becomes \bcat, "&ing" is type 6 and
            ' becomes \Bing\b, and "dog" is type 3 and becomes \bdog\b.
            Select Case WrdType(Rule.Pattern)
                Case 0
                    PrefixExpression = "" : PostfixExpression = "" : tmp = 0
                Case 1
                    PrefixExpression = IIf(Regex.IsMatch(Rule.Pattern.Chars(0), "\w"), "\b", "") : PostfixExpression = "" : tmp = 1
                Case 2
                    PrefixExpression = "" : PostfixExpression = IIf(Regex.IsMatch(Rule.Pattern.Chars(Rule.Pattern.Length - 1), "\w"), "\b", "") : tmp = 2
                Case 3
                    PrefixExpression = IIf(Regex.IsMatch(Rule.Pattern.Chars(0), "\w"), "\b", "") : PostfixExpression = IIf(Regex.IsMatch(Rule.Pattern.Chars(Rule.Pattern.Length - 1), "\w"), "\b", "") : tmp = 3
                Case 4
                    PrefixExpression = "\B" : PostfixExpression = "\B" : tmp = 4
                Case 5
                    PrefixExpression = IIf(Regex.IsMatch(Rule.Pattern.Chars(0), "\w"), "\b", "") : PostfixExpression = "\B" : tmp = 5
                Case 6
                    PrefixExpression = "\B" : PostfixExpression = IIf(Regex.IsMatch(Rule.Pattern.Chars(Rule.Pattern.Length - 1), "\w"), "\b", "") : tmp = 6
                Case 7
                    PrefixExpression = "" : PostfixExpression = "\B" : tmp = 7
                Case 8
                    PrefixExpression = "\B" : PostfixExpression = "" : tmp = 8
            End Select
            ' Removes the marker characters that WrdType found; type 3 has none to remove.
            WrdTrim(Rule.Pattern, tmp)

            ' Only unmarked patterns free of spaces and the listed punctuation qualify. They are
            ' returned as the bare word, with no anchors, escaping or regex.
            Rule.Optimized = (Optimize AndAlso tmp = 3 AndAlso Rule.Pattern.IndexOfAny(sSymb) < 0)


            If Rule.Optimized Then
                Return Rule
            End If

            If String.IsNullOrEmpty(Rule.Result) Then Rule.Result = ""

            ' Narrowing applies to multi-word patterns (non-space, whitespace, non-space) whose
            ' replacement differs and is not shorter; the length check keeps the index loops below
            ' inside Result.
            If AllowCollocation AndAlso Rule.Pattern.Length <= Rule.Result.Length AndAlso Rule.Pattern <> Rule.Result AndAlso rxCollocation.IsMatch(Rule.Pattern) Then
                Dim endOffset As Integer = Rule.Pattern.Length
                ' GrI ends at the last whitespace within the common prefix of pattern and result.
                For x As Integer = 0 To Rule.Pattern.Length - 1
                    If Rule.Pattern.Chars(x) <> Rule.Result.Chars(x) Then Exit For
                    If (Char.IsWhiteSpace(Rule.Pattern.Chars(x))) Then GrI = x

                Next

                ' endOffset ends at the leftmost whitespace within the common suffix, or stays at
                ' the pattern length if there is none.
                For x As Integer = 0 To Rule.Pattern.Length - 1
                    If Rule.Pattern.Chars(Rule.Pattern.Length - x - 1) <> Rule.Result.Chars(Rule.Result.Length - x - 1) Then Exit For
                    If (Char.IsWhiteSpace(Rule.Pattern.Chars(Rule.Pattern.Length - x - 1))) Then endOffset = Rule.Pattern.Length - x - 1
                Next

                ' Example: pattern "a big dog" with result "a bigger dog" gives GrI 1 and
                ' endOffset 5, and GrI then becomes 2. IndexOffset is 2, LengthOffset is 2+9-5=6,
                ' and Result is cut to "bigger". Of the 9-character match, the 3 characters "big"
                ' are what gets replaced.
                If GrI < endOffset And (GrI > 0 Or endOffset < Rule.Pattern.Length) Then

                    ' Steps past the space so the kept part starts on the next word.
                    If GrI > 0 And GrI < Rule.Pattern.Length - 1 Then
                        GrI += 1
                    End If
                    Rule.IndexOffset = GrI
                    Rule.LengthOffset = GrI + Rule.Pattern.Length - endOffset
                    If endOffset < Rule.Pattern.Length Then
                        Rule.Result = Rule.Result.Substring(0, Rule.Result.Length - (Rule.Pattern.Length - endOffset))
                    End If
                    If GrI > 0 Then
                        Rule.Result = Rule.Result.Substring(GrI)
                    End If

                End If


            End If


            ' Escaping makes the remaining text literal, with the anchors chosen above placed
            ' around it.
            Rule.Pattern = PrefixExpression & Regex.Escape(Rule.Pattern) & PostfixExpression
            Rule.RegExOptions = IIf(Rule.IgnoreCase, RegularExpressions.RegexOptions.IgnoreCase, RegularExpressions.RegexOptions.None)
            If RegCache Then
                Rule.PatternRegEx = New RegularExpressions.Regex(Rule.Pattern, Rule.RegExOptions)
            Else
                Rule.PatternRegEx = Nothing
            End If
        End If
        Return Rule
    End Function


    ''' <summary>
    ''' Uses 1-based Mid and Left: types 0, 4, 7 and 8 drop the first and last character, types 1
    ''' and 5 the last, and types 2 and 6 the first.
    ''' </summary>
    Private Sub WrdTrim(ByRef s As String, ByVal wtP As Integer)
        Select Case wtP
            Case Is = 0
                s = Mid(s, 2, Len(s) - 2)
            Case Is = 1
                s = Left(s, Len(s) - 1)
            Case Is = 2
                s = Mid(s, 2)
            Case Is = 4
                s = Mid(s, 2, Len(s) - 2)
            Case Is = 5
                s = Left(s, Len(s) - 1)
            Case Is = 6
                s = Mid(s, 2)
            Case Is = 7
                s = Mid(s, 2, Len(s) - 2)
            Case Is = 8
                s = Mid(s, 2, Len(s) - 2)
        End Select
    End Sub

    ''' <summary>
    ''' Returns 0 to 8 from the first and last characters. A single character is always type 3, even
    ''' '*' or '&amp;', and -1 comes only from an empty string.
    ''' </summary>
    Private Function WrdType(ByVal wrd As String) As Integer
        If String.IsNullOrEmpty(wrd) Then Return -1

        If Len(wrd) <= 1 Then Return 3

        Select Case wrd.First
            Case "*"  'Begining With Asterisk "*"
                Select Case wrd.Last
                    Case "*"  'And end with asterisk "*"
                        Return 0
                    Case "&"  'And end with "&"
                        Return 7
                    Case Else  '*str
                        Return 2
                End Select

            Case "&"  'Begining with "&"
                Select Case wrd.Last
                    Case "&"  'And end with "&"
                        Return 4
                    Case "*"  'And end with asterisk "*"
                        Return 8
                    Case Else
                        Return 6
                End Select
            Case Else  'Others
                Select Case wrd.Last
                    Case "*"  'str*
                        Return 1
                    Case "&"  'str&
                        Return 5
                    Case Else  'str
                        Return 3
                End Select
        End Select


        Return -1
    End Function
End Class
End Namespace
