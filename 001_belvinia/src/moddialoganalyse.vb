' Converts plain prose into a tagged script for reading dialogue in two voices, marking narration,
' direct speech and author remarks with speak-* tags. Every line is first normalised by CleanUp. A
' line starting with "- " and a capital letter is then treated as dialogue, and any other
' non-blank line as narration. Markup is built from TagRepChars placeholders and turned into real
' tags only at the end. DialogAn_Old is an earlier split-and-join version of the same conversion.
Namespace belvinia
Module moddialoganalyse

    ''' <summary>
    ''' Values are row indices into Repchars in DialogAn_Old: 0 is narration, 1 is author and 2 is
    ''' speech.
    ''' </summary>
    Private Enum SpeakModes
        spkPov = 0
        spkaut = 1
        spkSpeech = 2
    End Enum

    ''' <summary>
    ''' A sentence end, comma or colon followed by " - " is where a dialogue line switches between
    ''' spoken words and an author remark.
    ''' </summary>
    Friend Const DialogSplitRegexPattern As String = "\.\ -\ |,\ -\ |!\ -\ |\?\ -\ |:\ -\ "
    ''' <summary>
    ''' Анализирует текст для генерации размеченной текст-композиции для чтения диалога за два голоса
    ''' </summary>
    ''' <param name="inpstring">Входная строка</param>
    ''' <returns>Строка размечнной текст-композиции</returns>
    ''' <remarks></remarks>
    Public Function DialogAn(inpstring As String) As String
        Dim DlgStreams As String() = Split(inpstring, vbNewLine)
        Dim CurLine As String
        Dim strresult As String
        ' Holds 0 while inside spoken words and 1 while inside an author remark, and is reset for
        ' each dialogue line.
        Dim chr12fg As Integer = 0
        Dim strauth1 As String = TagRepChars(7)
        Dim strauth2 As String = TagRepChars(8)
        Dim strnarr1 As String = TagRepChars(3)
        Dim strnarr2 As String = TagRepChars(4)
        Dim strdirect1 As String = TagRepChars(1)
        Dim strdirect2 As String = TagRepChars(2)
        Dim sb As Text.StringBuilder
        sb = New System.Text.StringBuilder
        ' Narration opens once before all lines and closes after them, so dialogue tags nest
        ' inside it.
        sb.Append(strnarr1)
        For Each s As String In DlgStreams
            CurLine = s
            CurLine = CleanUp(CurLine)
            If String.IsNullOrWhiteSpace(CurLine) Then
                sb.AppendLine()
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(CurLine, "^- [A-ZА-ЯЁ]") Then
                Dim matches As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(CurLine, DialogSplitRegexPattern)
                Dim startInx As Integer = 0
                chr12fg = 0
                sb.Append(strdirect1)
                ' Each separator toggles the author state: in "- Hi, - he said. - Go." the first
                ' match opens the remark after "Hi, - " and the second closes it after "said. - ".
                For Each m As System.Text.RegularExpressions.Match In matches
                    If m.Index > startInx Then
                        sb.Append(CurLine.Substring(startInx, m.Index - startInx))
                    End If
                    sb.Append(m.Value)
                    startInx = m.Index + m.Length
                    If chr12fg = 0 Then
                        sb.Append(strauth1)
                        chr12fg = 1
                    Else
                        sb.Append(strauth2)
                        chr12fg = 0
                    End If
                Next
                If startInx <= CurLine.Length Then
                    sb.Append(CurLine.Substring(startInx, CurLine.Length - startInx))
                End If

                ' An odd number of separators leaves an author remark open, so it is closed here
                ' to keep the tags balanced.
                If chr12fg = 1 Then
                    sb.Append(strauth2)
                End If
                sb.Append(strdirect2)
                sb.AppendLine()
                ' Swapping the pair for each dialogue line gives consecutive speakers different
                ' voices, and narration lines between them do not reset the swap.
                If strdirect1 = TagRepChars(1) Then
                    strdirect1 = TagRepChars(5)
                    strdirect2 = TagRepChars(6)
                Else
                    strdirect1 = TagRepChars(1)
                    strdirect2 = TagRepChars(2)
                End If

            Else
                sb.AppendLine(CurLine & TagRepChars(9))

            End If
        Next
        sb.Append(strnarr2)
        strresult = sb.ToString
        ' Escaping runs before the placeholders become tags, so the brackets of the inserted tags
        ' are not escaped.
        strresult = XMLTextToEntity(strresult)
        strresult = Replace(strresult, TagRepChars(9), "<speak-pause />")
        strresult = Replace(strresult, TagRepChars(8), "</speak-author>")
        strresult = Replace(strresult, TagRepChars(7), "<speak-author>")
        strresult = Replace(strresult, TagRepChars(6), "</speak-direct-alt>")
        strresult = Replace(strresult, TagRepChars(5), "<speak-direct-alt>")
        strresult = Replace(strresult, TagRepChars(4), "</speak-narration>")
        strresult = Replace(strresult, TagRepChars(3), "<speak-narration>")
        strresult = Replace(strresult, TagRepChars(2), "</speak-direct>")
        strresult = Replace(strresult, TagRepChars(1), "<speak-direct>")
        Return strresult
    End Function
    ''' <summary>
    ''' Inserts Chr(7) after each separator, splits on it and wraps the pieces alternately in speech
    ''' and author placeholders; Twovoice enables the alternate-voice swap.
    ''' </summary>
    Public Function DialogAn_Old(txt As String, Optional Twovoice As Boolean = True) As String
        'SplitStrings
        Dim SplitStrings As String()
        Dim CurLine As String
        Dim Splits As String()
        Dim Resultstring As String
        Dim Twochar As Integer
        Dim LineNo As Long
        Dim SplitLenght As Long
        Dim spkmode As SpeakModes
        Dim Repchars(3, 1) As String
        Twochar = 0
        ReDim SplitStrings(4)
        SplitStrings(0) = ". - "
        SplitStrings(1) = ", - " 'Вметка с запятой будет работать????
        SplitStrings(2) = "! - "
        SplitStrings(3) = "? - "
        SplitStrings(4) = ": - "

        Repchars(0, 0) = TagRepChars(3)
        Repchars(0, 1) = TagRepChars(4)
        Repchars(1, 0) = TagRepChars(7)
        Repchars(1, 1) = TagRepChars(8)
        Repchars(2, 0) = TagRepChars(1)
        Repchars(2, 1) = TagRepChars(2)
        spkmode = -1
        'CheckMode
        Dim Lines As String() = Split(txt, vbNewLine)
        For LineNo = 0 To UBound(Lines)
            CurLine = Lines(LineNo)
            CurLine = CleanUp(CurLine)

            ' Only the third character is compared with its upper case, so a non-letter there, as
            ' in "- 5", also counts as dialogue.
            If Left(CurLine, 2) = "- " And Mid(CurLine, 3, 1) = UCase(Mid(CurLine, 3, 1)) Then

                CurLine = " " & CurLine
                spkmode = SpeakModes.spkSpeech
                For SplitLenght = 0 To 4
                    CurLine = Replace(CurLine, SplitStrings(SplitLenght), SplitStrings(SplitLenght) & Chr(7))
                Next SplitLenght
                ' CleanUp strips Chr(7) from the line, so only the markers just inserted split it.
                Splits = Split(CurLine, Chr(7))
                For SplitLenght = 0 To UBound(Splits)
                    ' The mode starts at speech, so " - Hi, - he said. - Go." yields three pieces
                    ' tagged speech, author, speech.
                    Splits(SplitLenght) = Repchars(spkmode, 0) & Splits(SplitLenght) & Repchars(spkmode, 1)
                    Select Case spkmode
                        Case SpeakModes.spkaut
                            spkmode = SpeakModes.spkSpeech
                        Case SpeakModes.spkSpeech
                            spkmode = SpeakModes.spkaut
                    End Select
                Next
                CurLine = Join(Splits, "")
                If Twovoice = True Then
                    If Repchars(2, 0) = TagRepChars(1) Then
                        Repchars(2, 0) = TagRepChars(5)
                        Repchars(2, 1) = TagRepChars(6)
                    Else
                        Repchars(2, 0) = TagRepChars(1)
                        Repchars(2, 1) = TagRepChars(2)
                    End If
                End If

            Else
                ' Twochar stays 0, so non-dialogue lines get no tags of their own, only the outer
                ' narration wrap.
                spkmode = Twochar

            End If

            ' Unlike DialogAn, dialogue lines here also get a pause marker.
            If Trim(CurLine) <> "" Then
                CurLine = CurLine & TagRepChars(9)
            End If
            Lines(LineNo) = CurLine
        Next
        'CheckMode Result
        Resultstring = Join(Lines, vbNewLine)
        spkmode = SpeakModes.spkPov
        Resultstring = Repchars(spkmode, 0) & Resultstring & Repchars(spkmode, 1)
        Resultstring = Replace(Resultstring, TagRepChars(9), "<speak-pause />")
        Resultstring = Replace(Resultstring, TagRepChars(8), "</speak-author>")
        Resultstring = Replace(Resultstring, TagRepChars(7), "<speak-author>")
        Resultstring = Replace(Resultstring, TagRepChars(6), "</speak-direct-alt>")
        Resultstring = Replace(Resultstring, TagRepChars(5), "<speak-direct-alt>")
        Resultstring = Replace(Resultstring, TagRepChars(4), "</speak-narration>")
        Resultstring = Replace(Resultstring, TagRepChars(3), "<speak-narration>")
        Resultstring = Replace(Resultstring, TagRepChars(2), "</speak-direct>")
        Resultstring = Replace(Resultstring, TagRepChars(1), "<speak-direct>")
        Return Resultstring
    End Function
    ''' <summary>
    ''' Normalises a line for dialogue detection: single spaces, plain hyphens, no quotes, and a
    ''' space before a dash that follows punctuation. Null or empty input gives an empty string.
    ''' </summary>
    Public Function CleanUp(txt As String) As String
        Dim snew As String
        If String.IsNullOrEmpty(txt) Then Return ""
        snew = txt
        snew = Replace(snew, vbTab, " ")
        snew = Replace(snew, Chr(160), " ")
        ' One Replace pass only halves runs of spaces, so four spaces become two, hence the loop.
        Do While InStr(snew, "  ") <> 0
            snew = Replace(snew, "  ", " ")
        Loop
        snew = Replace(snew, "…", "...")
        snew = Replace(snew, "«", """")
        snew = Replace(snew, "»", """")
        snew = Replace(snew, Chr(150), "-")
        snew = Replace(snew, Chr(151), "-")
        snew = Replace(snew, "―", "-")
        snew = Replace(snew, Chr(132), """")
        snew = Replace(snew, Chr(147), """")
        ' This is a single pass, so "----" becomes "--".
        snew = Replace(snew, "--", "-")
        snew = LTrim(snew)
        ' Quotes, including those just normalised, become spaces, so spaces are collapsed again.
        snew = Replace(snew, """", " ")
        Do While InStr(snew, "  ") <> 0
            snew = Replace(snew, "  ", " ")
        Loop
        ' The temporary "-_." keeps "- ." intact while spaces before periods are removed.
        snew = Replace(snew, "- .", "-_.")
        snew = Replace(snew, " .", ".")
        snew = Replace(snew, "-_.", "- .")
        snew = Replace(snew, ".- ", ". - ")
        snew = Replace(snew, ",- ", ", - ")
        snew = Replace(snew, "!- ", "! - ")
        snew = Replace(snew, "?- ", "? - ")
        snew = Replace(snew, Chr(7), Nothing)
        ' A trailing ". -" becomes ". - ", so it still matches the separator pattern.
        If Right(snew, 2) = " -" Then snew = snew & " "
        Return snew
    End Function
    ''' <summary>
    ''' Splits on ReplaceThis with binary or text comparison and rejoins with WithThis; passing
    ''' False for CaseSensetive makes the match case-insensitive. The result is returned as Object.
    ''' </summary>
    Private Function ReplaceAll(Sourcestring As String, ReplaceThis As String, WithThis As String, Optional CaseSensetive As Boolean = True)
        Dim r As CompareMethod
        If CaseSensetive Then
            r = CompareMethod.Binary
        Else
            r = CompareMethod.Text
        End If
        Dim parts As Object = Split(Sourcestring, ReplaceThis, , r)
        Dim result As Object = Join(parts, WithThis)
        Return result
    End Function
End Module
End Namespace
