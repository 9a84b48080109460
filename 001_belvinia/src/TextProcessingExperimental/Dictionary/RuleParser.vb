' Reads dictionary lines of the form pattern=replacement, turns each into a Rule, and hands every
' parsed line to a caller-supplied callback. The Load overloads all lead to the TextReader
' overload, which calls parse for each line. parse stores the two halves and drops the cached
' rule, and the Rule property builds a new one through ConstructRule on first read. Because parse
' and Rule share instance state, Rule must be read after a successful parse and before the next
' one. ConstructRule keeps a "#"-prefixed pattern as a raw regex. Otherwise it reads the leading
' and trailing * or & markers, strips them, and either marks a plain whole word as Optimized or
' wraps the escaped literal in boundary assertions.
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Text

Namespace belvinia.TextProcessingExperimental.Dictionary
    Public Class RuleParser
        ''' <summary>
        ''' The first group is greedy, so the line splits at its last '=': "a=b=c" gives pattern
        ''' "a=b" and replacement "c". "a=" gives replacement "", and a line with no '=' does not
        ''' match.
        ''' </summary>
        Private Shared rxRule As New Regex("^(.+)=(.+)?$")
        ''' <summary>
        ''' Finds a #(...) construct in a result string: a group reference ($&amp;, $n or ${name}),
        ''' then a digit 0-6 or one of the listed letters, then a digit 0-4, separated by commas
        ''' with optional spaces.
        ''' </summary>
        Private Shared rxIsNumeric As New Regex("#\((\$\&|\$\d+|\$\{[A-z][A-z\d]*\}), *([0-6ИРДВТПирдвтп]), *([0-4])\)")
        ''' <summary>
        ''' Matches when the pattern holds two non-space characters separated by exactly one
        ''' whitespace character, i.e. a multi-word pattern.
        ''' </summary>
        Private Shared rxCollocation As New Regex("\S\s\S")
        ''' <summary>
        ''' Any of these characters in a whole-word pattern keeps it off the Optimized path in
        ''' ConstructRule.
        ''' </summary>
        Private Shared sSymb() As Char = {" "c, ","c, "."c, vbCr, vbLf, "!"c, "?"c, ":"c, ";"c, "("c, ")"c, """"c, "_"c, "%"c, "-"c}


        ''' <summary>
        ''' Files are loaded in array order, so the callback sees rules by file and then by line.
        ''' </summary>
        Public Overloads Sub Load(ByVal DicFiles() As String, ByVal cb As Action(Of Rule))
            For Each Dic As String In DicFiles
                Load(Dic, cb)
            Next
        End Sub

        ''' <summary>
        ''' A byte order mark in the file overrides Encoding.Default, and the Finally block closes
        ''' the reader even if the callback throws.
        ''' </summary>
        Public Overloads Sub Load(ByVal SourceFile As String, ByVal cb As Action(Of Rule))
            Dim sr As New StreamReader(SourceFile, Encoding.Default, True)
            Try
                Load(sr, cb, SourceFile)
            Finally
                sr.Close()
            End Try
        End Sub

        ''' <summary>
        ''' Reads until ReadLine returns Nothing and silently skips lines that rxRule rejects. Each
        ''' rule's dicfile is set to Filename, which is empty for plain readers.
        ''' </summary>
        Public Overloads Sub Load(ByVal Source As TextReader, ByVal cb As Action(Of Rule), Optional ByVal Filename As String = "")
            Dim tmpStr As String = Source.ReadLine

            While tmpStr IsNot Nothing
                If parse(tmpStr) Then
                    ' Reading Rule here runs ConstructRule, so the same instance gets dicfile and
                    ' is then passed to cb.
                    Rule.dicfile = Filename
                    cb(Rule)
                End If
                tmpStr = Source.ReadLine
            End While
        End Sub

        ''' <summary>
        ''' When True, ConstructRule stores a compiled Regex in RegExPattern. When False,
        ''' RegExPattern stays Nothing and only the Pattern string is available.
        ''' </summary>
        Public Property RegCache As Boolean = False

        Public Overloads Function parse(ByVal RuleString As String) As Boolean
            Dim match As Match
            match = rxRule.Match(RuleString)

            ' Clearing the cache forces the next Rule read to rebuild from the new halves. After a
            ' failed parse, Rule returns Nothing.
            _Rule = Nothing
            If match.Success Then
                Pattern = match.Groups(1).Value
                Replacement = match.Groups(2).Value
                _success = True
            Else
                _success = False
            End If

            Return _success
        End Function

        Dim _Pattern As String
        Dim _Replacement As String
        Property Pattern As String
            Get
                Return _Pattern
            End Get
            Set(Value As String)
                _Pattern = Value
            End Set
        End Property

        Property Replacement As String
            Get
                Return _Replacement
            End Get
            Set(Value As String)
                _Replacement = Value
            End Set
        End Property

        Private _success As Boolean = False
        Private _Rule As Rule = Nothing
        ReadOnly Property Rule As Rule
            Get
                If Not _success Then Return Nothing

                ' Built once per parse; repeated reads return the same Rule instance.
                If _Rule Is Nothing Then _Rule = ConstructRule()

                Return _Rule
            End Get
        End Property

        ''' <summary>
        ''' When True, plain whole-word literal rules are marked Optimized and returned before any
        ''' regex pattern is built.
        ''' </summary>
        Public Property Optimize As Boolean = True

        Private Function ConstructRule() As Rule
            If String.IsNullOrEmpty(Pattern) Then Pattern = ""
            If String.IsNullOrEmpty(Replacement) Then Replacement = ""

            Dim rule As New Rule

            rule.rawPattern = Pattern

            rule.Pattern = Pattern
            rule.Result = Replacement
            Dim isNumeric As Boolean = False
            Dim wordBoundaryString As String = "(?<=(\W|^))"
            Dim posStr As String = "(?=(\W|$))"
            ' A leading "#" on a pattern longer than one character makes it a raw regex that is
            ' used unescaped. A lone "#" stays a literal.
            If rule.Pattern.Length > 1 AndAlso rule.Pattern.StartsWith("#") Then
                isNumeric = True
                rule.Pattern = rule.Pattern.Substring(1)
            End If
            ' A leading "\#" is reduced to "#", so "\#5" becomes the literal-rule pattern "#5".
            If rule.Pattern.StartsWith("\#") Then rule.Pattern = rule.Pattern.Substring(1)

            If isNumeric Then
                ' IsNumeric is True only for raw-regex rules whose result contains a #(...)
                ' construct.
                rule.IsNumeric = rxIsNumeric.IsMatch(rule.Result)
                rule.RegExOpt = RegexOptions.None
                ' The regex is built even with RegCache off so an invalid pattern is caught. The
                ' exception goes into Err, RegExPattern is left Nothing, and the rule is still
                ' returned.
                Try
                    rule.RegExPattern = New Regex(rule.Pattern)
                    If Not RegCache Then rule.RegExPattern = Nothing
                Catch ex As Exception
                    rule.RegExPattern = Nothing
                    rule.Err = ex
                End Try
            Else
                rule.IsNumeric = False

                rule.Result = Replace(rule.Result, vbTab, "")

                ' A leading "$" makes the rule case-sensitive ("$Abc" matches only "Abc"). "\$"
                ' and "\\" unescape a leading dollar sign or backslash while keeping
                ' case-insensitive matching.
                If rule.Pattern.Length > 1 AndAlso rule.Pattern.StartsWith("$") Then
                    rule.IgnoreCase = False
                    rule.Pattern = rule.Pattern.Substring(1)
                Else
                    rule.IgnoreCase = True
                End If
                If rule.Pattern.StartsWith("\$") Then rule.Pattern = rule.Pattern.Substring(1)
                If rule.Pattern.StartsWith("\\") Then rule.Pattern = rule.Pattern.Substring(1)


                ' A blank pattern returns a rule with Err set and no regex built.
                If String.IsNullOrWhiteSpace(rule.Pattern) Then
                    rule.Err = New Exception("Pattern is empty")
                    Return rule
                End If

                ' For example, "*cat&" is type 7 and is trimmed to "cat". Type 3 keeps the text as
                ' it is.
                Dim wordType = WrdType(rule.Pattern)

                WrdTrim(rule.Pattern, wordType)

                ' Optimized rules return here with Pattern still the bare literal, with no
                ' escaping and no boundaries added.
                rule.Optimized = Optimize AndAlso wordType = 3 AndAlso rule.Pattern.IndexOfAny(sSymb) < 0
                If rule.Optimized Then
                    Return rule
                End If

                ' "\b" is added only when the edge character is a word character, because "\b"
                ' beside a non-word character would demand a neighbouring letter. A "&" side
                ' becomes "\B", so the match must sit inside a word on that side. For example,
                ' "cat" becomes "\bcat\b" and "cat*" becomes "\bcat".
                Select Case wordType
                    Case 0 '*слово*, everywhere
                        wordBoundaryString = ""
                        posStr = ""
                    Case 1 'слово*, prefix
                        wordBoundaryString = IIf(Regex.IsMatch(rule.Pattern(0), "\w"), "\b", "")
                        posStr = ""
                    Case 2 '*слово, suffix
                        wordBoundaryString = ""
                        posStr = IIf(Regex.IsMatch(rule.Pattern(rule.Pattern.Length - 1), "\w"), "\b", "")
                    Case 3 'слово, word
                        wordBoundaryString = IIf(Regex.IsMatch(rule.Pattern(0), "\w"), "\b", "")
                        posStr = IIf(Regex.IsMatch(rule.Pattern(rule.Pattern.Length - 1), "\w"), "\b", "")
                    Case 4 '&слово&, infix
                        wordBoundaryString = "\B"
                        posStr = "\B"
                    Case 5 'слово&, prefix
                        wordBoundaryString = IIf(Regex.IsMatch(rule.Pattern(0), "\w"), "\b", "")
                        posStr = "\B"
                    Case 6 '&слово, suffix
                        wordBoundaryString = "\B"
                        posStr = IIf(Regex.IsMatch(rule.Pattern(rule.Pattern.Length - 1), "\w"), "\b", "")
                    Case 7 '*слово&, infix+prefix
                        wordBoundaryString = ""
                        posStr = "\B"
                    Case 8 '&слово*, infix+suffix
                        wordBoundaryString = "\B"
                        posStr = ""
                End Select
                If String.IsNullOrEmpty(rule.Result) Then rule.Result = ""

                ' For a multi-word pattern that differs from a result at least as long, the code
                ' finds the shared whole words at the start and end. Pattern "a b c" with result
                ' "a X c" gives chstart 1 and chind 3, then chstart becomes 2. That sets
                ' MatchOffset 2 and MatchLenOffset 4, and the result is cut to "a X" and then to
                ' "X".
                If rule.Pattern.Length <= rule.Result.Length AndAlso rule.Pattern <> rule.Result AndAlso rxCollocation.IsMatch(rule.Pattern) Then
                    Dim chind As Integer = rule.Pattern.Length
                    Dim chstart As Integer
                    Dim i As Integer
                    For i = 0 To rule.Pattern.Length - 1
                        ' Pattern.Length <= Result.Length keeps Result(i) in range in both loops.
                        If rule.Pattern(i) <> rule.Result(i) Then
                            Exit For
                        Else
                            If Char.IsWhiteSpace(rule.Pattern(i)) Then
                                chstart = i
                            End If
                        End If
                    Next
                    For i = 0 To rule.Pattern.Length - 1
                        If rule.Pattern(rule.Pattern.Length - i - 1) <> rule.Result(rule.Result.Length - i - 1) Then
                            Exit For
                        Else
                            If Char.IsWhiteSpace(rule.Pattern(rule.Pattern.Length - i - 1)) Then
                                chind = rule.Pattern.Length - i - 1
                            End If
                        End If
                    Next

                    ' Trimming happens only if a shared word exists at the start or the end and
                    ' the shared parts do not meet.
                    If chstart < chind And (chstart > 0 Or chind < rule.Pattern.Length) Then
                        If chstart > 0 And chstart < rule.Pattern.Length - 1 Then chstart += 1
                        rule.MatchOffset = chstart
                        rule.MatchLenOffset = chstart + rule.Pattern.Length - chind
                        If chind < rule.Pattern.Length Then rule.Result = rule.Result.Substring(0, rule.Result.Length - (rule.Pattern.Length - chind))
                        If chstart > 0 Then rule.Result = rule.Result.Substring(chstart)
                    End If
                End If

                ' The literal is escaped so that its characters match themselves.
                rule.Pattern = wordBoundaryString & Regex.Escape(rule.Pattern) & posStr
                rule.RegExOpt = IIf(rule.IgnoreCase, RegexOptions.IgnoreCase, RegexOptions.None)
                If RegCache Then
                    rule.RegExPattern = New Regex(rule.Pattern, rule.RegExOpt)
                Else
                    rule.RegExPattern = Nothing
                End If
            End If


            Return rule
        End Function

        ''' <summary>
        ''' Removes one marker character from each marked end; Mid is one-based. Type 3 and -1 leave
        ''' the string unchanged.
        ''' </summary>
        Private Sub WrdTrim(ByRef s As String, ByVal wtP As Integer)
            Select Case wtP 'Type
                Case 0 '*wrd*, everywhere
                    s = Mid(s, 2, Len(s) - 2)
                Case 1 'wrd*, prefix
                    s = Left(s, Len(s) - 1)
                Case 2 '*wrd, suffix
                    s = Mid(s, 2)
                Case 4 '&wrd&, infix
                    s = Mid(s, 2, Len(s) - 2)
                Case 5 'wrd&, prefix
                    s = Left(s, Len(s) - 1)
                Case 6 '&wrd, suffix
                    s = Mid(s, 2)
                Case 7 '*wrd&, infix+prefix
                    s = Mid(s, 2, Len(s) - 2)
                Case 8 '&wrd*, infix+suffix
                    s = Mid(s, 2, Len(s) - 2)
            End Select
        End Sub

        ''' <summary>
        ''' An empty string gives -1. A single character gives 3, so a lone "*" or "&amp;" is a
        ''' literal. The first character chooses the group and the last picks the type, e.g.
        ''' "&amp;ing" gives 6.
        ''' </summary>
        Private Function WrdType(ByVal wrd As String) As Integer
            If String.IsNullOrEmpty(wrd) Then Return -1
            If Len(wrd) <= 1 Then Return 3

            Select Case wrd(0)
                Case "*"c
                    Select Case wrd(wrd.Length - 1)
                        Case "*"c
                            Return 0
                        Case "&"c
                            Return 7
                        Case Else
                            Return 2
                    End Select
                Case "&"c
                    Select Case wrd(wrd.Length - 1)
                        Case "&"c
                            Return 4
                        Case "*"c
                            Return 8
                        Case Else
                            Return 6
                    End Select
                Case Else
                    Select Case wrd(wrd.Length - 1)
                        Case "*"c
                            Return 1
                        Case "&"c
                            Return 5
                        Case Else
                            Return 3 'word
                    End Select
            End Select
        End Function


    End Class
End Namespace
