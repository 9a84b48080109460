' Spells the numbers found in text as Russian words in a chosen grammatical case and form, either
' cardinal or one of the ordinal endings. DictNumeric is the entry point: it loads rules from
' numeric.dic once and protects the digits matched by exclusion rules. It then passes each
' remaining rule to ReplaceNumeric, which hands every matched number to the string overload of
' NumberToString. That overload handles the sign, leading zeros and the fractional part, and calls
' the Long overload for the integer words. The Long overload looks words up in the table c, which
' is filled lazily from the num resource. The module-level c, nDic and nEx are each loaded on
' first use and never reloaded.
Imports System.Text
Imports System.Text.RegularExpressions
Imports kbScriptEngine.kbStringFunctions

Namespace belvinia
Module modNumeric

    ''' <summary>
    ''' Word table indexed as (digit row, digit value 0–20, case 1–6, form 0–4); it stays Nothing
    ''' until the first non-zero Long conversion calls readmatrix.
    ''' </summary>
    Dim c(,,,) As String
    ''' <summary>
    ''' Group 1 is the minus sign, group 2 the integer digits, group 3 the separator plus fraction,
    ''' and group 4 the fraction digits; a dot and a comma are both accepted as separators.
    ''' </summary>
    Dim numParser As New Regex("(\-)?(\d+)([\.\,](\d+))?")

    ''' <summary>
    ''' Each resource row holds a row key, a digit value and then 30 words: six cases for form 0,
    ''' then six for form 1, and so on up to form 4.
    ''' </summary>
    Private Sub readmatrix()
        ReDim c(7, 20, 6, 4)
        Dim m, n As Integer
        Dim k() As String
        Dim row As String
        Dim r() As String = Split(My.Resources.num, vbCrLf)
        For Each row In r
            k = Split(row, vbTab)
            If UBound(k) >= 2 Then
                ' Column n+1 goes to case n - 6*m and form m, so n = 8 (column 9) fills case 2 of
                ' form 1.
                For n = 1 To 30
                    If n <= 6 Then
                        m = 0
                    ElseIf n <= 12 Then
                        m = 1
                    ElseIf n <= 18 Then
                        m = 2
                    ElseIf n <= 24 Then
                        m = 3
                    Else
                        m = 4
                    End If

                    c(k(0), k(1), n - m * 6, m) = k(n + 1)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' p accepts a digit or the Cyrillic initial of the case name in either letter case, for
    ''' example "Р" or "2" for the genitive; r is passed through as the form number.
    ''' </summary>
    Function NumberToString(ByVal st As String, Optional ByVal p As String = "1", Optional ByVal r As String = "0") As String
        Dim np, nr As Integer
        Select Case p
            Case "1", "И", "и"
                np = 1
            Case "2", "Р", "р"
                np = 2
            Case "3", "Д", "д"
                np = 3
            Case "4", "В", "в"
                np = 4
            Case "5", "Т", "т"
                np = 5
            Case "6", "П", "п"
                np = 6
            Case Else
                np = p
        End Select
        'r - 0 total cardinal number; 1-ый,2-ая,3-ты,4-ые,5-ых,5-ыми,6-ых
        nr = r


        Dim x As Match
        ' Spaces are removed before matching, so "1 000" is read as 1000.
        Dim z = Trim(st)
        z = z.Replace(" ", "") 'отрубаем пробелы
        x = numParser.Match(z)

        ' When no Arabic digits are found, the text is run through romandigits.RepRoman and
        ' matched again; if that also fails, the input comes back unchanged.
        If Not x.Success Then
            Dim rs As String = romandigits.RepRoman(st)
            x = numParser.Match(rs)
            If Not x.Success Then Return st
        End If

        Dim px As Long = Val(x.Groups(2).Value)

        ' An integer part too long for a Long makes the whole input come back unchanged.
        If Not Long.TryParse(x.Groups(2).Value, px) Then Return st
        Dim sb As New StringBuilder
        If x.Groups(1).Success Then sb.Append("минус ")

        ' добавляем ведущие нули
        Dim k As Integer = x.Groups(2).Index
        ' Each leading zero is spoken, and the last digit of the integer part is never counted. For example,
        ' "007" gives "ноль ноль " before the word for 7.
        Do While k < x.Groups(2).Index + x.Groups(2).Length - 1 AndAlso k < z.Length - 1
            If Not z(k) = "0"c Then Exit Do
            k += 1
            sb.Append("ноль ")
        Loop

        sb.Append(NumberToString(px, np, nr))

        If x.Groups(3).Success Then
            Dim tmp As String = x.Groups(4).Value
            ' Only the first 12 fraction digits are spoken, and the denominator is based on that
            ' truncated length.
            If tmp.Length > 12 Then tmp = tmp.Substring(0, 12)

            Dim py As Long
            If Long.TryParse(tmp, py) Then
                ' A zero fraction such as "3.00" is dropped, leaving only the integer words.
                If py <> 0 Then
                    ' Within the last 4 (or 3) characters, "один" becomes "одна" and "два" becomes
                    ' "две", so the integer agrees with the feminine "целая/целых"; the same is
                    ' done after the fraction words.
                    If sb.Length >= 4 Then
                        sb = sb.Replace("один", "одна", sb.Length - 4, 4)
                    End If
                    If sb.Length >= 3 Then sb = sb.Replace("два", "две", sb.Length - 3, 3)

                    ' Integers ending in 1 but not 11 take the singular "целая"; 11, 111 and every
                    ' other ending take "целых".
                    If x.Groups(2).Value.EndsWith("11") Then
                        sb.Append(" целых и ")
                    ElseIf x.Groups(2).Value.EndsWith("1") Then
                        sb.Append(" целая и ")
                    Else
                        sb.Append(" целых и ")
                    End If
                    Dim s As String = NumberToString(py, np, nr)
                    sb.Append(s)

                    sb = sb.Replace("один", "одна", sb.Length - 4, 4)
                    sb = sb.Replace("два", "две", sb.Length - 3, 3)

                    sb.Append(" ")
                    ' py is reused as the denominator 10^digits, for example 100 for "2.05".
                    py = Math.Pow(10, tmp.Length)

                    ' More than four fraction digits (py of 100000 or more) gets the fixed phrase
                    ' "после запятой" instead of a denominator word.
                    If py > 10000 Then
                        sb.Append("после запятой")
                    ElseIf tmp.EndsWith("11") Then
                        'десятых, сотых, тысячных, миллионных, >миллионных}
                        sb.Append(NumberToString(py, 6, 4))
                    ElseIf tmp.EndsWith("1") Then
                        sb.Append(NumberToString(py, 1, 2))
                    Else
                        sb.Append(NumberToString(py, 6, 4))
                    End If
                End If
                Dim kp As Integer = InStr(z, ".")
                Dim suf As String = ""
                If kp < 0 Then kp = InStr(z, ",")
                If kp >= 0 Then suf = z.Substring(kp + 1)
            End If
        End If

        Return sb.ToString


    End Function

    ''' <summary>
    ''' p (1–6) and r (0–4) index the third and fourth dimensions of c directly. Zero is answered
    ''' from the literal tables below; other p or r values for zero fall through and return an empty
    ''' string.
    ''' </summary>
    Function NumberToString(ByVal x As Long, Optional ByVal p As Integer = 1, Optional ByVal r As Integer = 0) As String
        ' p - 1 именительный падеж; (алтын)
        '2 родительный падеж; (алтына)
        '3 дательный падеж; (алтыну)
        '4 винительный падеж; (алтын)
        '5 творительный падеж; (алтыном)
        '6 предложный падеж. (об алтыне)
        ' r - 0 total cardinal number; 1-ый,2-ая,3-ты,4-ые,5-ых,5-ыми,6-ых

        If x = 0 Then
            Select Case r
                Case 0
                    Select Case p
                        Case 1
                            Return "ноль"
                        Case 2
                            Return "ноля"
                        Case 3
                            Return "нолю"
                        Case 4
                            Return "ноль"
                        Case 5
                            Return "нолём"
                        Case 6
                            Return "ноле"
                    End Select
                Case 1
                    Select Case p
                        Case 1
                            Return "нулевой"
                        Case 2
                            Return "нулевого"
                        Case 3
                            Return "нулевому"
                        Case 4
                            Return "нулевого"
                        Case 5
                            Return "нулевым"
                        Case 6
                            Return "нулевом"
                    End Select
                Case 2
                    Select Case p
                        Case 1
                            Return "нулевая"
                        Case 2
                            Return "нулевую"
                        Case 3
                            Return "нулевой"
                        Case 4
                            Return "нулевую"
                        Case 5
                            Return "нулевой"
                        Case 6
                            Return "нулевой"
                    End Select
                Case 3
                    Select Case p
                        Case 1
                            Return "нулевое"
                        Case 2
                            Return "нулевом"
                        Case 3
                            Return "нулевому"
                        Case 4
                            Return "нулевое"
                        Case 5
                            Return "нулевым"
                        Case 6
                            Return "нулевом"
                    End Select
                Case 4
                    Select Case p
                        Case 1
                            Return "нулевые"
                        Case 2
                            Return "нулевых"
                        Case 3
                            Return "нулевым"
                        Case 4
                            Return "нулевых"
                        Case 5
                            Return "нулевыми"
                        Case 6
                            Return "нулевых"
                    End Select
            End Select
        End If
        Dim x1, x2 As Long
        Dim y, s As String
        ' The table is loaded on the first call that gets past the zero check.
        If IsNothing(c) Then readmatrix()


        s = ""
        ' Str puts a leading space before positive numbers, so it is trimmed. Numbers longer than
        ' nine characters come back as digits rather than words.
        y = Trim(Str(x))
        x2 = Len(y)
        If x2 > 9 Then Return Str(x)
        ' tm(i) holds the i-th digit from the right; for 305 that gives tm(3)=3, tm(2)=0 and
        ' tm(1)=5.
        Dim tm(x2) As Integer
        For x1 = x2 To 1 Step -1
            tm(x1) = Val(y(x2 - x1))
        Next

        'Перевод A: десяток А1 - 'десять А2А1', А2 # 1 - 'А2*С0 А1'
        If x2 >= 2 Then
            ' A tens digit of 1 is folded into the units, so 14 becomes tm(2)=0 and tm(1)=14.
            ' Teens then index a single word; the same is done for the thousands group (positions
            ' 5 and 4) and the millions group (8 and 7).
            If tm(2) = 1 Then
                tm(2) = 0
                tm(1) += 10
            End If
        End If


        If x2 >= 5 Then
            If tm(5) = 1 Then
                tm(5) = 0
                tm(4) += 10
            End If
        End If
        If x2 >= 8 Then
            If tm(8) = 1 Then
                tm(8) = 0
                tm(7) += 10
            End If
        End If


        'perevod B


        For x1 = 1 To x2
            ' Words are prepended from the units upward. Rows 1–3 give units, tens and hundreds,
            ' row 4 gives thousands units and row 7 gives millions units. The index-0 cell of row
            ' 4 or row 7 is added alone when a group's units and tens are both zero.
            If tm(x1) Then
                If x1 = 9 AndAlso tm(8) = 0 AndAlso tm(7) = 0 Then
                    s = c(3, tm(x1), p, r) & " " & c(7, 0, p, r) & " " & s
                ElseIf x1 = 9 Then
                    s = c(3, tm(x1), p, r) & " " & s
                ElseIf x1 = 8 AndAlso tm(7) = 0 Then
                    s = c(2, tm(x1), p, r) & " " & c(7, 0, p, r) & " " & s
                ElseIf x1 = 8 Then
                    s = c(2, tm(x1), p, r) & " " & s
                ElseIf x1 = 7 Then
                    s = c(x1, tm(x1), p, r) & " " & s
                ElseIf x1 = 6 AndAlso tm(5) = 0 AndAlso tm(4) = 0 Then
                    ' For 300000, tm(6)=3 while tm(5) and tm(4) are 0, so the result is c(3,3)
                    ' followed by c(4,0).
                    s = c(3, tm(x1), p, r) & " " & c(4, 0, p, r) & " " & s
                ElseIf x1 = 6 Then
                    s = c(3, tm(x1), p, r) & " " & s
                ElseIf x1 = 5 AndAlso tm(4) = 0 Then
                    s = c(2, tm(x1), p, r) & " " & c(4, 0, p, r) & " " & s
                ElseIf x1 = 5 Then
                    s = c(2, tm(x1), p, r) & " " & s
                ElseIf x1 < 8 Then
                    s = c(x1, tm(x1), p, r) & " " & s
                End If
            End If

            ' Only the lowest non-zero digit takes the ordinal form. For 21 with r=1, the units
            ' word is ordinal, and the tens word is then built with r=0 in the nominative.
            If (tm(x1) > 0 And r > 0) Then 'для порядковых: 10 (десятый)
                r = 0
                p = 1
            End If
        Next


        Return s.Trim
    End Function

    ''' <summary>
    ''' Заменяем каждое число в строке на его строковое представление
    ''' </summary>
    ''' <param name="SourceString">Входная строка</param>
    ''' <param name="regexp">Шаблон регулярного выражения, который мы будем искать и переводить в текст</param>
    ''' <param name="P">Падеж</param>
    ''' <param name="r">Род</param>
    ''' <param name="useGroups">Разобрать на группы=true</param>
    Function ReplaceNumeric(ByVal SourceString As String, ByVal regexp As Regex, P As Integer, r As Integer, useGroups As Boolean) As String

        ' Text between matches is copied unchanged; each match is replaced by its words, padded
        ' with spaces.
        Dim matches As MatchCollection = regexp.Matches(SourceString)
        Dim OldPosition As UInteger = 0

        Dim result As String = Nothing
        Dim TestPosition As UInteger = 0
        Dim sb As New System.Text.StringBuilder

        For Each m As Match In matches
            If m.Index >= 0 Then
                sb.Append(SourceString.Substring(OldPosition, m.Index - OldPosition))

                Dim vf As String = m.Value

                If useGroups Then
                    Dim groupName As String
                    TestPosition = OldPosition
                    ' Only groups whose names contain a word character followed by two digits are
                    ' converted. The last two digits of the name give the case and the form, so a
                    ' group named num21 is spelled in the genitive with form 1.
                    For i = regexp.GetGroupNames.Length - 1 To 0 Step -1
                        groupName = regexp.GetGroupNames()(i)
                        If Regex.IsMatch(groupName, "\w+\d\d") AndAlso m.Groups(groupName).Success Then
                            Dim mg As Group = m.Groups(groupName)
                            Dim rp As String = groupName(groupName.Length - 2)
                            Dim rr As String = groupName(groupName.Length - 1)
                            Dim vfy As String = NumberToString(Regex.Replace(mg.Value, "^0+(?=\d)", ""), rp, rr)
                            ' Each leading zero that is followed by another digit adds "ноль", so
                            ' the group "007" becomes "ноль ноль" plus the word for 7.
                            For zx = 0 To mg.Length - 2
                                If Not mg.Value(zx) = "0"c OrElse Not Char.IsDigit(mg.Value(zx + 1)) Then Exit For
                                vfy = "ноль " & vfy
                            Next
                            vfy = " " & vfy & " "
                            ' The group's text is replaced inside the match copy at its offset
                            ' relative to the match start, and any double spaces are collapsed.
                            vf = vf.Remove(mg.Index - m.Index, mg.Length).Insert(mg.Index - m.Index, vfy)
                            vf = vf.Replace("  ", " ")
                        End If

                    Next
                    sb.Append(vf)
                Else
                    sb.Append(" ")
                    ' A match made only of zeros, such as "000", becomes one "ноль" per zero,
                    ' because NumberToString would give a single word.
                    If Regex.IsMatch(vf, "^0+$") Then
                        For zx = 1 To vf.Length
                            sb.Append("ноль ")
                        Next
                    Else
                        Do While Regex.IsMatch(vf, "^0\d")
                            sb.Append("ноль ")
                            vf = vf.Substring(1)
                        Loop
                        sb.Append(NumberToString(vf, P.ToString, r.ToString) & " ")
                    End If
                End If


                ' OldPosition moves past the match, so the next gap and the final tail are copied
                ' from there.
                OldPosition = m.Index + CType(m.Value.Length, UInteger)
            End If
        Next m
        sb.Append(SourceString.Substring(OldPosition, SourceString.Length - OldPosition))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The string is reversed so that a split with a limit of 2 cuts at the last delimiter. "a=b=c"
    ''' gives {"a=b", "c"}; without a delimiter, a single element is returned.
    ''' </summary>
    Function SplitByLast(ByVal inpString As String, Optional ByVal Delimiter As String = "=") As String()
        Dim i As Integer
        Dim Parts() As String = Split(Strrev(inpString), Delimiter, 2)
        For i = 0 To Parts.Length - 1
            Parts(i) = Strrev(Parts(i))
        Next
        Array.Reverse(Parts)
        Return Parts
    End Function

    Public Function Strrev(ByVal inputstring As String) As String
        Dim a As Char()
        a = inputstring.ToCharArray
        Array.Reverse(a)
        Return New String(a)
    End Function

    ''' <summary>
    ''' One dictionary rule: a pattern plus either a fixed case and form, or per-group case and form
    ''' taken from the group names.
    ''' </summary>
    Private Class nRuleStruct
        Public useGroups As Boolean
        Public rg As Regex
        Public p, r As Integer
    End Class

    Dim nDic As List(Of nRuleStruct)
    ''' <summary>
    ''' Rules read with case 0; their matches are kept as digits instead of being spelled out.
    ''' </summary>
    Dim nEx As List(Of nRuleStruct)

    Sub LoadNDic()
        ' The lists are created before the file check, so a missing file leaves them empty and
        ' DictNumeric does not retry the load.
        nDic = New List(Of nRuleStruct)
        nEx = New List(Of nRuleStruct)
        If Not IO.File.Exists(kbDataFolder.appPath("") & "\numeric.dic") Then Return
        Dim rd As nRuleStruct
        Dim line As String
        Dim pr() As String

        Dim sr As New IO.StreamReader(kbDataFolder.appPath("") & "\numeric.dic")
        Try

        While Not sr.EndOfStream
            line = sr.ReadLine
            If Not line.StartsWith("//") Then
                ' The split is done on the reversed line, so only the last two commas separate
                ' fields; the line "\d+ руб,2,0" gives the pattern "\d+ руб", case 2 and form 0.
                pr = Split(Strrev(line), ",", 3)
                If pr.Length = 3 Then
                    rd = New nRuleStruct
                    rd.useGroups = False
                    rd.r = Val(Strrev(pr(0)))
                    rd.p = Val(Strrev(pr(1)))
                    rd.rg = New Regex(Strrev(pr(2)))
                    ' A case field that Val reads as 0, including text that is not numeric, puts
                    ' the rule into the exclusion list.
                    If rd.p = 0 Then
                        nEx.Add(rd)
                    Else
                        nDic.Add(rd)
                    End If
                ElseIf Regex.IsMatch(line, "(?i)\(\?[<'][a-z]+\d\d[>']") Then
                    rd = New nRuleStruct
                    rd.useGroups = True

                    rd.rg = New Regex(line)
                    nDic.Add(rd)
                End If
            End If
        End While

        Finally
            ' The reader is closed even when a pattern fails to compile and the exception leaves
            ' the loop.
            sr.Close()
        End Try
    End Sub

    Function DictNumeric(ByVal SourceString As String) As String
        If IsNothing(nDic) Then LoadNDic()
        If nDic.Count = 0 Then Return SourceString
        Dim sRes As String = SourceString
        For Each rd As nRuleStruct In nEx
            ' Digits inside exclusion matches are swapped for the private-use characters
            ' U+E0A0–U+E0A9, which \d does not match, so later rules skip them.
            sRes = ForEachRegex(sRes, rd.rg, Function(x) x.Replace("0"c, ChrW(&HE0A0)).Replace("1"c, ChrW(&HE0A1)).Replace("2"c, ChrW(&HE0A2)).Replace("3"c, ChrW(&HE0A3)).Replace("4"c, ChrW(&HE0A4)).Replace("5"c, ChrW(&HE0A5)).Replace("6"c, ChrW(&HE0A6)).Replace("7"c, ChrW(&HE0A7)).Replace("8"c, ChrW(&HE0A8)).Replace("9"c, ChrW(&HE0A9)))
        Next
        ' Rules run in file order, and each works on the output of the one before it.
        For i = 0 To nDic.Count - 1
            sRes = ReplaceNumeric(sRes, nDic(i).rg, nDic(i).p, nDic(i).r, nDic(i).useGroups)
        Next
        ' The protected digits are restored. Any of these private-use characters already in the
        ' input also comes out as a digit.
        sRes = sRes.Replace(ChrW(&HE0A0), "0"c).Replace(ChrW(&HE0A1), "1"c).Replace(ChrW(&HE0A2), "2"c).Replace(ChrW(&HE0A3), "3"c).Replace(ChrW(&HE0A4), "4"c).Replace(ChrW(&HE0A5), "5"c).Replace(ChrW(&HE0A6), "6"c).Replace(ChrW(&HE0A7), "7"c).Replace(ChrW(&HE0A8), "8"c).Replace(ChrW(&HE0A9), "9"c)

        Return sRes
    End Function

End Module
End Namespace
