Imports System.Text.RegularExpressions

Namespace belvinia
Module DicFunctions
    Friend Const EmphChar As Char = "ˊ"c
    Friend Const EmphChar2 As Char = "ˋ"c
    Friend TagRepChars() As Char = {ChrW(65025), ChrW(65026), ChrW(65027), ChrW(65028), ChrW(65029), ChrW(65030), ChrW(65031), ChrW(65032), ChrW(65033), ChrW(65034), ChrW(65035), ChrW(65036), ChrW(65037)}

    ''' <summary>
    ''' Swaps angle brackets with EmphChar/EmphChar2 (RepSafe) and back. A round trip restores the
    ''' text only if it did not already contain those two characters. Empty or Nothing input gives
    ''' "".
    ''' </summary>
    Friend Function RepEmph(txt As String, RepSafe As Boolean) As String
        If String.IsNullOrEmpty(txt) Then Return ""
        If RepSafe Then
            Return txt.Replace("<"c, EmphChar).Replace(">"c, EmphChar2)
        Else
            Return txt.Replace(EmphChar, "<"c).Replace(EmphChar2, ">"c)
        End If
    End Function
    ''' <summary>
    ''' Does the same as RepEmph, but for the HTML-escaped forms &amp;lt; and &amp;gt;.
    ''' </summary>
    Friend Function RepEmphX(txt As String, RepSafe As Boolean) As String
        If String.IsNullOrEmpty(txt) Then Return ""
        If RepSafe Then
            Return txt.Replace("&lt;", EmphChar).Replace("&gt;", EmphChar2)
        Else
            Return txt.Replace(EmphChar, "&lt;").Replace(EmphChar2, "&gt;")
        End If
    End Function

    ''' <summary>
    ''' Hides the markup tags of a text from the dictionary: each character inside a tag is moved
    ''' into the private use area (U+E000 on), where no rule matches it. mark2tag moves them back,
    ''' so the round trip restores every tag made of characters below U+1900.
    ''' </summary>
    Friend Function tag2mark(ByVal txt As String) As String
        If String.IsNullOrEmpty(txt) Then Return ""
        Return Regex.Replace(txt, "<[^<>]*>", Function(m As Match) New String(m.Value.Select(Function(c) If(AscW(c) < &H1900, ChrW(&HE000 + AscW(c)), c)).ToArray))
    End Function
    Friend Function mark2tag(ByVal txt As String) As String
        If String.IsNullOrEmpty(txt) Then Return ""
        Return New String(txt.Select(Function(c) If(AscW(c) >= &HE000 AndAlso AscW(c) < &HF900, ChrW(AscW(c) - &HE000), c)).ToArray)
    End Function

    ''' <summary>
    ''' Возвращает тип шаблона (из словаря)
    ''' </summary>
    ''' <param name="wrd">Шаблон в PHGX</param>
    ''' <returns>0 - слово должно одинаково учитываться и наружу, и вовнутрь
    ''' 1 - стартовое наружу
    ''' 2 - финишное наружу
    ''' 3 - одинаковыестартовая и финишная
    ''' 4 - слово может быть в начале или в конце, но не в середине
    ''' 5 - стартовое наружу и не внутри
    ''' 6 - финишное наружу и не внутри
    ''' 7 - одинаковые стартовая и финишная и не внутри
    ''' 8 - обычное слово и может использоваться только внутри</returns>
    Friend Function WrdType(ByVal wrd As String) As Integer
        ' The marker is read from the first and last characters: '*' or '&' at either end. A
        ' single character counts as an ordinary word (3).
        If String.IsNullOrEmpty(wrd) Then
            Return -1
        ElseIf Len(wrd) <= 1 Then
            Return 3
        End If
        Select Case (wrd.Chars(0))
            Case "*"c
                Select Case wrd.Chars((wrd.Length - 1))
                    Case "*"c
                        Return 0
                    Case "&"c
                        Return 7
                    Case Else
                        Return 2
                End Select
            Case "&"c
                Select Case wrd.Chars((wrd.Length - 1))
                    Case "&"c
                        Return 4
                    Case "*"c
                        Return 8
                    Case Else
                        Return 6
                End Select
            Case Else
                Select Case wrd.Chars((wrd.Length - 1))
                    Case "*"c
                        Return 1
                    Case "&"c
                        Return 5
                    Case Else
                        Return 3
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Конвертирование шаблона в PHGX в regex-строку
    ''' </summary>
    ''' <param name="s">Шаблон в PHGX</param>
    ''' <returns>Строка regex</returns>
    Friend Function PatternToRegEx(ByVal s As String, Optional ByVal wtP As Integer = -1, Optional ByVal ignoreCase As Boolean = False) As String
        ' An empty pattern becomes a regex that never matches.
        If String.IsNullOrEmpty(s) Then Return "(?!)"
        Dim stC As String
        ' \b only works beside a word character. For an end that is a non-word character, a
        ' lookaround for a non-word character or a string edge is used instead. When wtP is not
        ' given, these anchors are computed before trimming, from the ends that carry no marker.
        If Regex.IsMatch(s(0), "\w") Then
            stC = "\b"
        Else
            stC = "(?<=(\W|^))"
        End If
        Dim enC As String
        If Regex.IsMatch(s(s.Length - 1), "\w") Then
            enC = "\b"
        Else
            enC = "(?=(\W|$))"
        End If
        ' A caller that passes wtP must pass text that is already stripped of its markers, because
        ' no trimming happens here.
        If wtP = -1 Then
            wtP = WrdType(s)
            WrdTrim(s, wtP)
        End If
        Select Case wtP
            Case 0
                s = Regex.Escape(s)
            Case 1
                s = stC & Regex.Escape(s)
            Case 2
                s = Regex.Escape(s) & enC
            Case 3
                s = stC & Regex.Escape(s) & enC
            Case 4
                ' \B on a side requires the neighbour to be of the same word/non-word class as the
                ' edge character. So an end made of word characters must continue a longer word
                ' there.
                s = "\B" & Regex.Escape(s) & "\B"
            Case 5
                s = stC & Regex.Escape(s) & "\B"
            Case 6
                s = "\B" & Regex.Escape(s) & enC
            Case 7
                s = Regex.Escape(s) & "\B"
            Case 8
                s = "\B" & Regex.Escape(s)
        End Select
        If ignoreCase Then
            ' The inline flag at the front applies to the whole pattern.
            s = "(?i)" & s
        End If
        Return s
    End Function

    ''' <summary>
    ''' Strips the markers that WrdType found for this type. Type 3 has none, so it is left
    ''' unchanged.
    ''' </summary>
    Friend Sub WrdTrim(ByRef s As String, ByVal wtP As Integer)
        Select Case wtP
            Case 0
                s = Mid(s, 2, Len(s) - 2)
            Case 1
                s = Left(s, Len(s) - 1)
            Case 2
                s = Mid(s, 2)
            Case 4
                s = Mid(s, 2, Len(s) - 2)
            Case 5
                s = Left(s, Len(s) - 1)
            Case 6
                s = Mid(s, 2)
            Case 7
                s = Mid(s, 2, Len(s) - 2)
            Case 8
                s = Mid(s, 2, Len(s) - 2)
        End Select
    End Sub

    ''' <summary>
    ''' The inverse of WrdTrim: it re-adds the markers, so WrdType on the result returns wtP again.
    ''' </summary>
    Friend Sub WrdT(ByRef wrd As String, ByVal wtP As Integer)
        Select Case wtP
            Case 0
                wrd = "*" & wrd & "*"
            Case 1
                wrd = wrd & "*"
            Case 2
                wrd = "*" & wrd
            Case 4
                wrd = "&" & wrd & "&"
            Case 5
                wrd = wrd & "&"
            Case 6
                wrd = "&" & wrd
            Case 7
                wrd = "*" & wrd & "&"
            Case 8
                wrd = "&" & wrd & "*"
        End Select
    End Sub
End Module
End Namespace
