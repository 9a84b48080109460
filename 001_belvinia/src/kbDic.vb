' Rewrites text using replacement rules loaded from dictionary files. Each rule becomes either a
' regular expression or an exact whole-word entry in a lookup table. LoadDictionaries or
' LoadDicFile fill the shared rule collections through addRule, and Process applies them in load
' order, so a later rule sees text already changed by earlier ones. ProcessMT cuts long text into
' line-aligned chunks, runs Process on each chunk in its own thread, and rejoins the results.
Imports System.Text.RegularExpressions
Imports System.Text

Namespace belvinia
Friend Class kbDic
    ''' <summary>
    ''' word holds the final regex source, Pronuculation the replacement, regopt the case option and
    ''' compiled a prebuilt Regex; mode is 1 when the pattern contains an sSymb character.
    ''' </summary>
    Private Structure Rule
        Dim word As String
        Dim Pronuculation As String
        Dim regopt As RegexOptions
        Dim WordType As Integer
        Dim mode As Integer
        Dim compiled As Regex
    End Structure
    Private rxRules As New List(Of Rule)
    Private htRules As New Dictionary(Of String, String)
    ''' <summary>
    ''' Same kind of exact-word table as htRules, but keys compare case-insensitively under the
    ''' current culture.
    ''' </summary>
    Private htRulesIgnoreCase As New Dictionary(Of String, String)(StringComparer.Create(System.Globalization.CultureInfo.CurrentCulture, True))
    ''' <summary>
    ''' A plain word containing any of these characters cannot become a lookup entry and stays a
    ''' regex rule.
    ''' </summary>
    Private sSymb() As Char = {" "c, ","c, "."c, vbCr, vbLf, "!"c, "?"c, ":"c, ";"c, "("c, ")"c, """"c, "_"c, "%"c}

    Private Function ProcessHT(ByVal txt As String) As String
        If String.IsNullOrEmpty(txt) Then Return ""

        Dim wordstack As New StringBuilder
        ' The lazy match stops at the first point followed by a non-word character or the end, so
        ' each candidate is a single word-like run of characters outside TagRepChars.
        Dim SplaceRegExp As MatchCollection = Regex.Matches(txt, "(?<=(\W|^))[^" & New String(TagRepChars) & "]+?(?=(\W|$))")
        Dim lastindex As Integer = 0
        Dim LocalHT As String = Nothing

        For Each Placer As Match In SplaceRegExp
            ' Text between matches is copied unchanged.
            If Placer.Index > lastindex Then wordstack.Append(txt.Substring(lastindex, Placer.Index - lastindex))
            lastindex = Placer.Index + Placer.Length
            ' The case-sensitive table is checked first, so its entry wins when both tables hold
            ' the word.
            If htRules.TryGetValue(Placer.Value, LocalHT) Then
                wordstack.Append(LocalHT)
            ElseIf htRulesIgnoreCase.TryGetValue(Placer.Value, LocalHT) Then
                wordstack.Append(LocalHT)
            Else
                wordstack.Append(Placer.Value)
            End If
        Next
        If lastindex < txt.Length Then wordstack.Append(txt.Substring(lastindex, txt.Length - lastindex))

        Return wordstack.ToString
    End Function

    Friend Function Process(ByVal txt As String) As String
        If String.IsNullOrEmpty(txt) Then Return ""

        ' Literal angle brackets become ˊ and ˋ, matching the substitution made when rules are
        ' loaded; the return swaps them back.
        txt = txt.Replace("<"c, "ˊ"c).Replace(">"c, "ˋ"c)

        ' A setting of 1 runs the exact-word lookup before the regex rules, and 2 runs it after.
        If kbs.Settings.DicOptimizeSimple = 1 Then txt = ProcessHT(txt)

        If kbs.Settings.DicCacheRegEx Then
            For Each Rule As Rule In rxRules
                txt = Rule.compiled.Replace(txt, Rule.Pronuculation)
            Next
        Else
            For Each Rule As Rule In rxRules
                txt = Regex.Replace(txt, Rule.word, Rule.Pronuculation, Rule.regopt)
            Next
        End If

        If kbs.Settings.DicOptimizeSimple = 2 Then txt = ProcessHT(txt)
        Return txt.Replace("ˊ"c, "<"c).Replace("ˋ"c, ">"c)
    End Function

    Friend Function ProcessMT(ByVal txt As String) As String
        Dim BF As Integer = kbs.Settings.DicProcessBufferSize
        ' The chunk size is capped at an equal share per thread, with a floor of 1000. Example:
        ' 10,000 characters, 4 threads and a setting of 5000 give 2500.
        If BF > txt.Length / kbs.Settings.TextThreads Then BF = CInt(txt.Length / kbs.Settings.TextThreads)
        If BF < 1000 Then BF = 1000
        If txt.Length < BF Then Return Process(txt)

        Dim ResultSt As New StringBuilder
        ' Chunks only break at CRLF boundaries, so a chunk can exceed BF by up to one line.
        Dim PLin() As String = Split(txt, vbCrLf)

        Dim TextBuffer As New List(Of String)
        For i = LBound(PLin) To UBound(PLin)
            ResultSt.Append(PLin(i))
            ' A full chunk is closed without a trailing newline, because the final Join re-inserts
            ' vbCrLf between chunks.
            If ResultSt.Length >= BF Then
                TextBuffer.Add(ResultSt.ToString)
                ResultSt.Clear()
            Else
                If i < PLin.Length - 1 Then ResultSt.AppendLine()
            End If
        Next
        If ResultSt.Length > 0 Then TextBuffer.Add(ResultSt.ToString)

        Dim threads As Integer = kbs.Settings.TextThreads
        Dim currentT As Integer = 0
        Dim activeT As Integer = 0
        Dim processedT As Integer = 0
        If threads <= 0 Then threads = 1

        ' Polls until every chunk has been processed and no worker is still running, starting a
        ' new worker whenever fewer than the thread limit are active.
        While activeT > 0 Or processedT < TextBuffer.Count
            If activeT < threads And currentT < TextBuffer.Count Then
                Dim DicThread As New Threading.Thread(Sub(x As Integer)

                                                          ' Each worker writes only to its own index, which is
                                                          ' passed through Start, so no two threads touch the
                                                          ' same element.
                                                          TextBuffer(x) = Process(TextBuffer(x))
                                                          ' The counters are changed with Interlocked because
                                                          ' the polling loop reads them from another thread.
                                                          Threading.Interlocked.Decrement(activeT)
                                                          Threading.Interlocked.Increment(processedT)
                                                      End Sub)
                DicThread.Priority = DirectCast(kbs.Settings.PriorityText, Threading.ThreadPriority)
                ' The name uses the current active count, so names can repeat.
                DicThread.Name = "kb_dic" & activeT
                DicThread.IsBackground = True
                Threading.Interlocked.Increment(activeT)
                DicThread.Start(currentT)
                currentT += 1
            End If
            Threading.Thread.Sleep(kbs.PauseTH)
        End While
        Return Join(TextBuffer.ToArray, vbCrLf)
    End Function

    Friend Sub LoadDictionaries()
        rxRules.Clear()
        htRules.Clear()
        htRulesIgnoreCase.Clear()

        Dim BasicFolder As String = appPath & "\Dic"
        Dim Dicfiles() As String = Split(kbs.Settings.dicfiles, ",")
        ' Sorting makes rule order, and so replacement order, follow file names.
        Array.Sort(Of String)(Dicfiles)

        For Each dic As String In Dicfiles
            If IO.File.Exists(BasicFolder & "\" & dic) Then LoadDicFile(BasicFolder & "\" & dic, True)
        Next
    End Sub

    Friend Sub LoadDicFile(ByVal Dicfilename As String, Optional ByVal Append As Boolean = False)
        If String.IsNullOrEmpty(Dicfilename) Then Exit Sub
        If Not IO.File.Exists(Dicfilename) Then Exit Sub

        ' Unless appending, the file's rules replace all existing rules.
        If Not Append Then
            rxRules.Clear()
            htRules.Clear()
            htRulesIgnoreCase.Clear()
        End If

        Dim srd As New IO.StreamReader(Dicfilename, Encoding.Default)
        Try
        While Not srd.EndOfStream
            Dim rd As String = srd.ReadLine
            Dim pattern, replacement As String
            Dim pats() As String = Split(Strrev(rd), "=", 2)
            ' Comment lines, lines of two characters or fewer, and lines whose split yields no
            ' second part are skipped.
            If rd.StartsWith("//") = False AndAlso rd.Length > 2 AndAlso UBound(pats) > 0 Then
                pattern = Strrev(pats(1))
                replacement = Strrev(pats(0)).Replace("<"c, "ˊ"c).Replace(">"c, "ˋ"c)
                addRule(pattern, replacement)
            End If
        End While
        Finally
            srd.Close()
        End Try
    End Sub

    Friend Sub addRule(ByVal pat As String, ByVal rep As String)
        If String.IsNullOrEmpty(pat) Then pat = ""
        If String.IsNullOrEmpty(rep) Then rep = ""

        Dim casesensitive As Boolean
        Dim TupleWordsIntegrity As Boolean = False
        Dim nRule As Rule
        Dim leftre As String = "(?<=(\W|^))"
        Dim rightre As String = "(?=(\W|$))"
        Dim pattern As String = pat
        Dim replacement As String = rep.Replace("<"c, "ˊ"c).Replace(">"c, "ˋ"c)

        ' A leading # marks a raw regex rule. It is case-sensitive and is used as written, except
        ' that unescaped \< and \> become the bracket placeholders.
        If pattern.StartsWith("#") Then
            TupleWordsIntegrity = True
            pattern = pattern.Substring(1)
        Else
            TupleWordsIntegrity = False
        End If
        ' \# escapes a literal leading #.
        If pattern.StartsWith("\#") Then pattern = pattern.Substring(1)
        If TupleWordsIntegrity Then
            pattern = Regex.Replace(pattern, "(?<!\\)\\<", "ˊ")
            pattern = Regex.Replace(pattern, "(?<!\\)\\>", "ˋ")
            nRule.regopt = RegexOptions.None
            nRule.mode = 1
            nRule.WordType = -1
            nRule.word = pattern
            nRule.Pronuculation = replacement
            ' An invalid raw pattern throws from the Regex constructor; the Finally in LoadDicFile
            ' still closes the reader.
            nRule.compiled = New Regex(pattern)
            rxRules.Add(nRule)
        Else
            replacement = Replace(replacement, vbTab, "")

            ' Otherwise a leading $ makes the plain rule case-sensitive, and \$ escapes a literal
            ' $.
            If pattern.StartsWith("$") Then
                casesensitive = True
                pattern = pattern.Substring(1)
            Else
                casesensitive = False
            End If

            If pattern.StartsWith("\$") Then pattern = pattern.Substring(1)
            If pattern.StartsWith("\\") Then pattern = pattern.Substring(1)

            ' Rules whose pattern or replacement is blank after prefix removal are dropped.
            If String.IsNullOrWhiteSpace(pattern) OrElse String.IsNullOrWhiteSpace(replacement) Then Exit Sub

            Dim WordType As Integer = WrdType(pattern)
            WrdTrim(pattern, WordType)

            ' The setting is tested as a Boolean here, so any nonzero value diverts complete-word
            ' rules free of sSymb characters into the tables. Only the first entry for a key is
            ' kept.
            If kbs.Settings.DicOptimizeSimple Then
                If WordType = 3 AndAlso pattern.IndexOfAny(sSymb) < 0 Then
                    If casesensitive Then
                        If Not htRules.ContainsKey(pattern) Then htRules.Add(pattern, replacement)
                    Else
                        If Not htRulesIgnoreCase.ContainsKey(pattern) Then htRulesIgnoreCase.Add(pattern, replacement)
                    End If
                    Exit Sub
                End If
            End If

            pattern = pattern.Replace("<"c, "ˊ"c).Replace(">"c, "ˋ"c)

            ' \b is used only beside a word character; otherwise the lookaround requires a
            ' non-word character or the string edge. Example: for "-x", leftre stays (?<=(\W|^)),
            ' because \b before "-" would demand a preceding word character.
            If Regex.IsMatch(pattern(0), "\w") Then
                leftre = "\b"
            Else
                leftre = "(?<=(\W|^))"
            End If
            If Regex.IsMatch(pattern(pattern.Length - 1), "\w") Then
                rightre = "\b"
            Else
                rightre = "(?=(\W|$))"
            End If

            ' Values outside 0–8 leave the pattern unescaped and unanchored.
            Select Case WordType
                Case 0  ''Any
                    pattern = Regex.Escape(pattern)
                Case 1  ''Start
                    pattern = leftre & Regex.Escape(pattern)
                Case 2  ''End
                    pattern = Regex.Escape(pattern) & rightre
                Case 3  ''Complete
                    pattern = leftre & Regex.Escape(pattern) & rightre
                Case 4  ''Contains
                    pattern = "\B" & Regex.Escape(pattern) & "\B"
                Case 5  ''SpaceEnd
                    pattern = leftre & Regex.Escape(pattern) & "\B"
                Case 6  ''SpaceStart
                    pattern = "\B" & Regex.Escape(pattern) & rightre
                Case 7  ''OneWordEnd
                    pattern = Regex.Escape(pattern) & "\B"
                Case 8  ''OneWordStart
                    pattern = "\B" & Regex.Escape(pattern)
            End Select

            nRule.regopt = CType(IIf(casesensitive, RegexOptions.None, RegexOptions.IgnoreCase), RegexOptions)

            If pattern.IndexOfAny(sSymb) = -1 Then nRule.mode = 0 Else nRule.mode = 1

            nRule.word = pattern
            nRule.WordType = WordType
            nRule.Pronuculation = replacement
            ' The pattern is compiled even when DicCacheRegEx is off, so Process can switch
            ' between the cached and uncached paths.
            nRule.compiled = New Regex(nRule.word, nRule.regopt)

            rxRules.Add(nRule)
        End If
    End Sub
End Class
End Namespace
