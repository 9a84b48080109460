' Converts the project's speech markup (text tagged speak-narration, speak-direct,
' speak-direct-alt, speak-author, speak-pause and lat) into strings for speech engines in three
' forms: inline commands (\pause, \abspitch, \absspeed), SSML, and XML with pitch, rate and
' silence elements. ELAN, SSML and SXML share one order of steps. They add optional block labels,
' put a pause before each direct, alternate or author section, and call PuncPauses to add and
' merge break elements. Then they map tags to the target markup and finish with CleanSpeechText
' and line-break handling. Pauses, pitches and speeds are read from kbs.Settings on every call.
' MIXElan instead groups section text by lat versus speech tags into a "|"-separated list.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml
Imports belvinia.kbs

Namespace belvinia.kbTTS
Class FormatString
    ''' <summary>
    ''' Builds the inline-command form. Breaks are turned into \pause{..ms} text while the markup is
    ''' still a string. The XML is then parsed to prefix each speech section's text with its pitch
    ''' and speed, and the tags are dropped by taking InnerText.
    ''' </summary>
    Public Shared Function ELAN(ByVal tx As String, Optional ByVal noLines As Boolean = True, Optional ByVal blockNum As Integer = -1) As String
        If String.IsNullOrEmpty(tx) Then Return ""
        Dim t As String = tx
        ' Pause command for speak-pause, also placed around the block labels.
        Dim spstr As String = "\pause{" & kbs.Settings.speakpause1 & "ms}"
        ' Maps each speech tag name to its pitch and speed prefix. Only the four speak-* keys are
        ' looked up below, through be.
        Dim stags As New Dictionary(Of String, String) From {
            {"speak-pause", spstr},
            {"speak-narration", "\abspitch{" & Settings.speakpitch1 & "}\absspeed{" & kbs.Settings.speakspeed1 & "}"}, _
            {"speak-direct", "\abspitch{" & Settings.speakpitch2 & "}\absspeed{" & kbs.Settings.speakspeed2 & "}"}, _
            {"speak-direct-alt", "\abspitch{" & Settings.speakpitch3 & "}\absspeed{" & kbs.Settings.speakspeed3 & "}"}, _
            {"speak-author", "\abspitch{" & Settings.speakpitch4 & "}\absspeed{" & kbs.Settings.speakspeed4 & "}"}
            }
        Dim be As Dictionary(Of String, String) = stags
        Dim sT As XmlNodeList, nt As XmlNode, cn As XmlNode
        Dim xdoc As New XmlDocument

        ' Null characters are removed before the XML parse further down.
        t = Replace(t, vbNullChar, "")
        ' A negative blockNum (the default) adds no labels. Otherwise the text "Блок N" goes right
        ' after each opening narration tag and "Конец блока N" right before each closing one. Each
        ' label is set off by a pause and by DicFunctions.TagRepChars(0), which becomes a line
        ' break once the tags are gone.
        If blockNum >= 0 Then
            If Settings.SpeakStartBlock Then t = Replace(t, "<speak-narration>", "<speak-narration> Блок " & modNumeric.NumberToString(blockNum, 1, 0) & spstr & DicFunctions.TagRepChars(0))
            If Settings.SpeakEndBlock Then t = Replace(t, "</speak-narration>", DicFunctions.TagRepChars(0) & spstr & " Конец блока " & modNumeric.NumberToString(blockNum, 1, 0) & "</speak-narration>")
        End If

        ' Each direct, alternate or author section gets a break in front of its opening tag, so a
        ' pause comes before the voice changes.
        t = t.Replace("<speak-direct>", "<break time=""" & Settings.speakpause2 & "ms"" /><speak-direct>")
        t = t.Replace("<speak-direct-alt>", "<break time=""" & Settings.speakpause3 & "ms"" /><speak-direct-alt>")
        t = t.Replace("<speak-author>", "<break time=""" & Settings.speakpause4 & "ms"" /><speak-author>")
        t = Replace(t, "<speak-pause />", "<break time=""" & Settings.speakpause1 & "ms"" />")
        PuncPauses(t)
        'ms}
        t = Regex.Replace(t, "(?<=<break time=""\d+)ms"" />", "ms}")
        t = t.Replace("<break time=""", "\pause{")

        ' A single root element lets LoadXml accept text that holds several top-level speech
        ' elements; malformed markup makes LoadXml throw XmlException.
        t = "<blockcache>" & t & "</blockcache>"

        'append pitch and speed rate changes
        xdoc.PreserveWhitespace = True
        xdoc.LoadXml(t)
        ' The union selects nested speech elements too. Each text node is prefixed by its own
        ' direct parent, so text after a nested section returns to the outer section's settings.
        sT = xdoc.SelectNodes("//speak-narration|//speak-direct|//speak-direct-alt|//speak-author")
        For Each nt In sT
            For Each cn In nt.ChildNodes
                ' Only direct text children that hold more than whitespace get a prefix. For
                ' example, with speakpitch2 = 60 and speakspeed2 = 5,
                ' <speak-direct>Hi</speak-direct> yields "\abspitch{60}\absspeed{5}Hi".
                If cn.NodeType = XmlNodeType.Text AndAlso Not String.IsNullOrWhiteSpace(cn.InnerText) Then
                    cn.InnerText = be(nt.Name) & cn.InnerText
                End If
            Next
        Next
        ' InnerText joins every text node, whitespace nodes included because PreserveWhitespace is
        ' set, and drops all tags.
        t = xdoc.InnerText
        If String.IsNullOrEmpty(t) Then Return ""

        ' The placeholder characters from the block labels become real line breaks here, after the
        ' XML step has been passed.
        t = Replace(t, DicFunctions.TagRepChars(0), vbNewLine)
        CleanSpeechText(t)
        t = kbStringFunctions.XMLEntityToText2(t)
        If noLines Then
            t = Replace(t, vbCr, "")
            t = Replace(t, vbLf, "")
        Else
            ' Any mix of CR, LF and CRLF is unified to CRLF, so "a\rb\nc" becomes "a\r\nb\r\nc".
            t = t.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, vbCrLf)
        End If
        ' VB Trim removes spaces only, so a leading CRLF can remain; the check below strips one.
        t = Trim(t)
        t = Replace(t, vbCrLf & "*", vbCrLf & " *")
        'trim each line
        t = Regex.Replace(t, "(?<=[\r\n])\s+(?=[\r\n])", "")
        'remove empty lines
        t = Regex.Replace(t, "[\r\n]{3,}", vbCrLf & vbCrLf)
        If t.StartsWith(vbCrLf) Then t = t.Substring(2)
        'add punctuation to start blocks with pause
        t = Regex.Replace(t, "^\s*\\pause\{", ".\pause{")
        'remove blocks composed only of pause
        t = Regex.Replace(t, "(\\abspitch\{\d+\}\\absspeed\{\d+\})(\s*)(\\pause\{\d+ms\}\\abspitch\{\d+\}\\absspeed\{\d+\})", "$2$3", RegexOptions.Singleline)
        Return t
    End Function
    ''' <summary>
    ''' Normalizes text in place: no-break spaces (code 160) become spaces and runs of spaces
    ''' collapse to one. Runs of four or more ? or ! are capped at three, and repeated &lt; or &gt;
    ''' characters or entities shrink to one.
    ''' </summary>
    Public Shared Sub CleanSpeechText(ByRef t As String)
        If String.IsNullOrEmpty(t) Then Exit Sub
        t = t.Replace(Chr(160), " "c)
        t = Regex.Replace(t, " {2,}", " ")
        t = Regex.Replace(t, "\?{4,}", "???")
        t = Regex.Replace(t, "!{4,}", "!!!")
        t = Regex.Replace(t, "<{2,}", "<")
        t = Regex.Replace(t, ">{2,}", ">")
        t = Regex.Replace(t, "(&lt;){2,}", "&lt;")
        t = Regex.Replace(t, "(&gt;){2,}", "&gt;")
        ' The lookbehind needs an uppercase Cyrillic letter before the match, so a word of 12 or
        ' more capitals keeps its first letter and has the rest lowercased. Lowercasing keeps the
        ' length, so match positions taken from the unchanged string stay valid for the 1-based
        ' Mid assignment.
        For Each m As Match In Regex.Matches(t, "(?<=[А-ЯЁ])[А-ЯЁ]{11,}")
            Mid(t, m.Index + 1, m.Length) = m.Value.ToLower
        Next
    End Sub
    ''' <summary>
    ''' Maps a pitch level from -2 to 2 onto SSML pitch labels; any other value gives "default".
    ''' </summary>
    Friend Shared Function spitch(v As Integer) As String
        Select Case v
            Case -2
                Return "x-low"
            Case -1
                Return "low"
            Case 0
                Return "medium"
            Case 1
                Return "high"
            Case 2
                Return "x-high"
        End Select
        Return "default"

    End Function
    ''' <summary>
    ''' Builds a full SSML document with a ru-RU speak root. Speech tags become prosody elements,
    ''' speak-pause and punctuation become breaks, and the project wrapper elements are removed. The
    ''' steps run in a set order: breaks are placed by matching opening speech tags, so they must be
    ''' inserted before those tags are renamed to prosody.
    ''' </summary>
    Public Shared Function SSML(t As String, Optional noLines As Boolean = True, Optional blockNum As Integer = -1)
        Dim MultipleLangSupport As Boolean = False 'code disabled
        If String.IsNullOrEmpty(t) Then Return t
        Dim sb As New System.Text.StringBuilder
        sb.Append("<?xml version=""1.0""?>")
        sb.Append("<speak version=""1.0"" xmlns=""http://www.w3.org/2001/10/synthesis"" xml:lang=""ru-RU"">")
        ' Index 0 is the block-label pause; indexes 1 to 4 are the opening prosody tags for
        ' narration, direct, direct-alt and author, in that order.
        Dim nameTags As String() = {"<break time=""" & kbs.Settings.SSMLSpeakPause1 & "ms"" />",
                                "<prosody pitch=""" & spitch(kbs.Settings.SSMLSpeakPitch1) & """ rate=""" & Settings.SSMLSpeakSpeed1 & """>",
                                "<prosody pitch=""" & spitch(kbs.Settings.SSMLSpeakPitch2) & """ rate=""" & Settings.SSMLSpeakSpeed2 & """>",
                                "<prosody pitch=""" & spitch(kbs.Settings.SSMLSpeakPitch3) & """ rate=""" & Settings.SSMLSpeakSpeed3 & """>",
                                "<prosody pitch=""" & spitch(kbs.Settings.SSMLSpeakPitch4) & """ rate=""" & Settings.SSMLSpeakSpeed4 & """>"
        }
        Dim n As Integer
        If blockNum >= 0 Then
            If Settings.SpeakStartBlock Then t = Replace(t, "<speak-narration>", "<speak-narration> Блок " & modNumeric.NumberToString(blockNum, 1, 0) & nameTags(0) & vbCrLf)
            If Settings.SpeakEndBlock Then t = Replace(t, "</speak-narration>", vbCrLf & nameTags(0) & " Конец блока " & modNumeric.NumberToString(blockNum, 1, 0) & "</speak-narration>")
        End If
        If Settings.TTSBiLang Then
            If t.Contains("<lat>") Then 'does Text contain latin segments?
                ' With two languages enabled, each lat segment is read by TTSEngine2 with its own
                ' pitch and rate. After the segment the code closes it and adds an empty voice
                ' element for the primary engine.
                t = t.Replace("<lat>", "<voice name=""" & Settings.TTSEngine2 & """><prosody pitch=""" & spitch(Settings.TTSBiLangPitch) & """ rate=""" & Settings.TTSBiLangSpeed & """>")
                t = t.Replace("</lat>", "</prosody></voice><voice name=""" & Settings.TTSengine & """></voice>")
            End If
        Else
            ' With one language, the lat tags are dropped and their text stays with the
            ' surrounding section.
            t = t.Replace("<lat>", "")
            t = t.Replace("</lat>", "")
        End If

        If MultipleLangSupport And Settings.TTSBiLang Then
            t = DicFunctions.RepEmphX(t, True)
            Dim i As Integer = 0, nt As New System.Text.StringBuilder, vc As Boolean
            Dim mt As MatchCollection = Regex.Matches(t, "(?<=>)[^<>]+(?=<)")
            Dim m2 As MatchCollection
            Dim m1 As Match, il As Integer
            For Each m As Match In mt
                nt.Append(t.Substring(i, m.Index - i))
                i = m.Index + m.Length
                m2 = Regex.Matches(m.Value, Settings.TTSBiLangPattern)
                il = 0
                If m2.Count = 0 Then nt.Append(m.Value) : Continue For
                vc = False
                vc = True
                nt.Append("<voice name=""" & Settings.TTSengine & """>")
                For Each m1 In m2
                    nt.Append(m.Value.Substring(il, m1.Index - il))

                    If vc Then nt.Append("</voice>") : vc = False
                    nt.Append("<voice name=""" & Settings.TTSEngine2 & """>")
                    nt.Append("<prosody pitch=""" & spitch(Settings.TTSBiLangPitch) & """ rate=""" & Settings.TTSBiLangSpeed & """>")
                    nt.Append(m1.Value)
                    il = m1.Index + m1.Length
                    nt.Append("</prosody>")
                    nt.Append("</voice>")
                    nt.Append("<voice name=""" & Settings.TTSengine & """>")
                    vc = True
                Next
                If m.Length > il Then
                    nt.Append(m.Value.Substring(il, m.Length - il))
                    If vc Then nt.Append("</voice>") : vc = False
                ElseIf vc Then
                    n = ("<voice name=""" & Settings.TTSengine & """>").Length
                    nt.Remove(nt.Length - n, n)
                End If
            Next
            nt.Append(t.Substring(i, t.Length - i))
            i = 0

            t = nt.ToString
            t = DicFunctions.RepEmphX(t, False)
            t = t.Replace("</voice><speak-pause />", "<speak-pause /></voice>")
        End If

        t = t.Replace("<speak-direct>", "<break time=""" & Settings.SSMLSpeakPause2 & "ms"" /><speak-direct>")
        t = t.Replace("<speak-direct-alt>", "<break time=""" & Settings.SSMLSpeakPause3 & "ms"" /><speak-direct-alt>")
        t = t.Replace("<speak-author>", "<break time=""" & Settings.SSMLSpeakPause4 & "ms"" /><speak-author>")
        t = Replace(t, "<speak-pause />", "<break time=""" & Settings.SSMLSpeakPause1 & "ms"" />")
        ' PuncPauses runs while the speak-narration tags still exist, because its start and end
        ' silences are found by those tags.
        PuncPauses(t)
        ' Wrapper elements are removed whether or not they carry the project namespace attribute.
        t = Replace(t, "<blockcache xmlns=""belvinia-project"">", "")
        t = Replace(t, "<blockcache>", "")
        t = Replace(t, "</blockcache>", "")
        t = Replace(t, "<diccache xmlns=""belvinia-project"">", "")
        t = Replace(t, "<diccache>", "")
        t = Replace(t, "</diccache>", "")
        ' Every closing speech tag becomes </prosody>, matching the one prosody element opened for
        ' each section.
        t = Replace(t, "<speak-narration>", nameTags(1))
        t = Replace(t, "</speak-narration>", "</prosody>")
        t = Replace(t, "<speak-direct>", nameTags(2))
        t = Replace(t, "</speak-direct>", "</prosody>")
        t = Replace(t, "<speak-direct-alt>", nameTags(3))
        t = Replace(t, "</speak-direct-alt>", "</prosody>")
        t = Replace(t, "<speak-author>", nameTags(4))
        t = Replace(t, "</speak-author>", "</prosody>")

        t = Replace(t, vbNullChar, "")
        CleanSpeechText(t)
        ' With noLines all line breaks are removed; otherwise they are unified to CRLF.
        If noLines Then
            t = Replace(t, vbCr, "")
            t = Replace(t, vbLf, "")
        Else
            t = t.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, vbCrLf)
        End If

        sb.Append(t)
        sb.Append("</speak>")
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Builds an XML form in which sections become nested pitch absmiddle and rate absspeed
    ''' elements and breaks become silence msec elements. Unlike SSML, it adds no XML declaration or
    ''' root element.
    ''' </summary>
    Public Shared Function SXML(t As String, Optional noLines As Boolean = True, Optional blockNum As Integer = -1)
        Dim MultipleLangSupport As Boolean = False 'code disabled
        If String.IsNullOrEmpty(t) Then Return t

        ' The same layout as in SSML: index 0 is the label pause, indexes 1 to 4 are the openings
        ' for each speech tag. Each closes with </rate></pitch>.
        Dim nameTags As String() = {"<break time=""" & Settings.XMLSpeakPause1 & "ms"" />",
                                "<pitch absmiddle=""" & Settings.XMLSpeakPitch1 & """><rate absspeed=""" & Settings.XMLSpeakSpeed1 & """>",
                                "<pitch absmiddle=""" & Settings.XMLSpeakPitch2 & """><rate absspeed=""" & Settings.XMLSpeakSpeed2 & """>",
                                "<pitch absmiddle=""" & Settings.XMLSpeakPitch3 & """><rate absspeed=""" & Settings.XMLSpeakSpeed3 & """>",
                                "<pitch absmiddle=""" & Settings.XMLSpeakPitch4 & """><rate absspeed=""" & Settings.XMLSpeakSpeed4 & """>"
        }
        If blockNum >= 0 Then
            If Settings.SpeakStartBlock Then t = Replace(t, "<speak-narration>", "<speak-narration> Блок " & modNumeric.NumberToString(blockNum, 1, 0) & nameTags(0) & vbCrLf)
            If Settings.SpeakEndBlock Then t = Replace(t, "</speak-narration>", vbCrLf & nameTags(0) & " Конец блока " & modNumeric.NumberToString(blockNum, 1, 0) & "</speak-narration>")
        End If
        If Settings.TTSBiLang Then
            If t.Contains("<lat>") Then 'does Text contain latin segments?
                ' The whole text is wrapped in a primary-engine voice element. Each lat closes it
                ' and opens TTSEngine2, and each /lat reopens the primary engine, so voice
                ' elements stay balanced when lat tags are paired.
                t = "<voice required=""Name=" & Settings.TTSengine & """>" & t
                ' The bilingual speed is passed through CInt here; SSML uses the raw setting
                ' value.
                t = t.Replace("<lat>", "</voice><voice required=""Name=" & Settings.TTSEngine2 & """><pitch absmiddle=""" & Settings.TTSBiLangPitch & """><rate absspeed=""" & CInt(Settings.TTSBiLangSpeed) & """>")
                t = t.Replace("</lat>", "</rate></pitch></voice><voice required=""Name=" & Settings.TTSengine & """>")
                t = t & "</voice>"
            End If
        Else
            t = t.Replace("<lat>", "")
            t = t.Replace("</lat>", "")
        End If
        If MultipleLangSupport And Settings.TTSBiLang Then
            t = DicFunctions.RepEmphX(t, True)
            Dim i As Integer = 0, nt As New System.Text.StringBuilder
            Dim mt As MatchCollection = Regex.Matches(t, "(?<=>)[^<>]+(?=<)")
            Dim m2 As MatchCollection
            Dim m1 As Match, il As Integer
            For Each m As Match In mt
                nt.Append(t.Substring(i, m.Index - i))
                i = m.Index + m.Length
                m2 = Regex.Matches(m.Value, Settings.TTSBiLangPattern)
                il = 0
                If m2.Count = 0 Then nt.Append(m.Value) : Continue For
                For Each m1 In m2
                    If m1.Length > 0 Then
                        nt.Append(m.Value.Substring(il, m1.Index - il))
                        nt.Append("<voice required=""Name=" & Settings.TTSEngine2 & """>")
                        nt.Append("<pitch absmiddle=""" & Settings.TTSBiLangPitch & """><rate absspeed=""" & CInt(Settings.TTSBiLangSpeed) & """>")
                        nt.Append(m1.Value)
                        il = m1.Index + m1.Length
                        nt.Append("</rate></pitch></voice>")
                    End If
                Next
                If m.Length > il Then nt.Append(m.Value.Substring(il, m.Length - il))
            Next
            nt.Append(t.Substring(i, t.Length - i))
            i = 0

            t = nt.ToString
            t = DicFunctions.RepEmphX(t, False)
            t = t.Replace("</voice><speak-pause />", "<speak-pause /></voice>")
        End If

        t = t.Replace("<speak-direct>", "<break time=""" & Settings.XMLSpeakPause2 & "ms"" /><speak-direct>")
        t = t.Replace("<speak-direct-alt>", "<break time=""" & Settings.XMLSpeakPause3 & "ms"" /><speak-direct-alt>")
        t = t.Replace("<speak-author>", "<break time=""" & Settings.XMLSpeakPause4 & "ms"" /><speak-author>")
        t = Replace(t, "<speak-pause />", "<break time=""" & Settings.XMLSpeakPause1 & "ms"" />")
        PuncPauses(t)
        t = Replace(t, "<blockcache xmlns=""belvinia-project"">", "")
        t = Replace(t, "<blockcache>", "")
        t = Replace(t, "</blockcache>", "")
        t = Replace(t, "<diccache xmlns=""belvinia-project"">", "")
        t = Replace(t, "<diccache>", "")
        t = Replace(t, "</diccache>", "")
        t = Replace(t, "<speak-narration>", nameTags(1))
        t = Replace(t, "</speak-narration>", "</rate></pitch>")
        t = Replace(t, "<speak-direct>", nameTags(2))
        t = Replace(t, "</speak-direct>", "</rate></pitch>")
        t = Replace(t, "<speak-direct-alt>", nameTags(3))
        t = Replace(t, "</speak-direct-alt>", "</rate></pitch>")
        t = Replace(t, "<speak-author>", nameTags(4))
        t = Replace(t, "</speak-author>", "</rate></pitch>")
        ' Breaks are rewritten in two steps, and the first must come first because its lookbehind
        ' needs the original prefix. <break time="500ms" /> becomes <break time="500"/> and then
        ' <silence msec="500"/> with a space on each side.
        t = Regex.Replace(t, "(?<=<break time=""\d+)ms"" />", """/> ")
        t = t.Replace("<break time=""", " <silence msec=""")
        t = Replace(t, vbNullChar, "")
        CleanSpeechText(t)
        If noLines Then
            t = Replace(t, vbCr, "")
            t = Replace(t, vbLf, "")
        Else
            t = t.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, vbCrLf)
        End If
        Return t
    End Function
    ''' <summary>
    ''' Adds a break after punctuation in text between tags, each kind only when its setting is
    ''' above zero. It also adds empty-line pauses and narration start and end silences, then merges
    ''' breaks that end up side by side. It works on the raw tag form, before the callers rename
    ''' tags.
    ''' </summary>
    Private Shared Sub PuncPauses(ByRef t As String)
        ' Together the lookarounds match a character only if a > comes before it with no < in
        ' between, and a < comes after it with no > in between. So punctuation inside tag
        ' attributes is skipped, and so is text before the first tag or after the last. "<a>Hi.
        ' x</a>" with PuncPauseDot = 300 gives "<a>Hi. <break time="300ms" /> x</a>".
        Const p1 As String = "(?<=>[^<]*)", p2 As String = "(?=[^>]*<)"
        If String.IsNullOrEmpty(t) Then t = ""
        If Settings.PuncPauseEllip > 0 Then t = Regex.Replace(t, p1 & Regex.Escape("…") & p2, "… <break time=""" & Settings.PuncPauseEllip & "ms"" />")
        If Settings.PuncPauseEllip > 0 Then t = Regex.Replace(t, p1 & Regex.Escape("...") & p2, "… <break time=""" & Settings.PuncPauseEllip & "ms"" />")
        If Settings.PuncPauseDot > 0 Then t = Regex.Replace(t, p1 & Regex.Escape(".") & p2, ". <break time=""" & Settings.PuncPauseDot & "ms"" />")
        t = t.Replace("…", ".")
        If Settings.PuncPauseExcl > 0 Then t = Regex.Replace(t, p1 & Regex.Escape("!") & p2, "! <break time=""" & Settings.PuncPauseExcl & "ms"" />")
        If Settings.PuncPauseQuest > 0 Then t = Regex.Replace(t, p1 & Regex.Escape("?") & p2, "? <break time=""" & Settings.PuncPauseQuest & "ms"" />")
        If Settings.PuncPauseComma > 0 Then t = Regex.Replace(t, p1 & Regex.Escape(",") & p2, ", <break time=""" & Settings.PuncPauseComma & "ms"" />")
        If Settings.PuncPauseSemicol > 0 Then
            ' Semicolons that end entity names such as &amp; are swapped for "…" so the semicolon
            ' rule skips them. The swap is undone right after the rule. This works because the
            ' earlier ellipsis step has already removed every other "…".
            t = Regex.Replace(t, "(?<=(&|&amp;)[A-Za-z]+);", "…") 'XML entity fix
            t = Regex.Replace(t, p1 & Regex.Escape(";") & p2, "; <break time=""" & Settings.PuncPauseSemicol & "ms"" />")
            t = Replace(t, "…", ";")
        End If
        If Settings.PuncPauseColon > 0 Then t = Regex.Replace(t, p1 & Regex.Escape(":") & p2, ": <break time=""" & Settings.PuncPauseColon & "ms"" />")
        ' Both closing and opening parentheses get the same bracket pause.
        If Settings.PuncPauseBracket > 0 Then
            t = Regex.Replace(t, p1 & Regex.Escape(")") & p2, ") <break time=""" & Settings.PuncPauseBracket & "ms"" />")
            t = Regex.Replace(t, p1 & Regex.Escape("(") & p2, "( <break time=""" & Settings.PuncPauseBracket & "ms"" />")
        End If
        ' Each empty or whitespace-only line, as found by multiline anchors, gets a break followed
        ' by a line break.
        If Settings.SpeakPauseEmptyLine > 0 Then
            t = Regex.Replace(t, "(?m)^\s*?$", "<break time=""" & Settings.SpeakPauseEmptyLine & "ms"" />" & vbCrLf)
        End If
        If Settings.SpeakStartSilence > 0 Then
            t = t.Replace("<speak-narration>", "<speak-narration><break time=""" & Settings.SpeakStartSilence & "ms"" />")
        End If
        If Settings.SpeakEndSilence > 0 Then
            t = t.Replace("</speak-narration>", "<break time=""" & Settings.SpeakEndSilence & "ms"" /></speak-narration>")
        End If

        ' Non-word characters between two breaks move in front of the first one, so the breaks
        ' become adjacent and can be merged. "<break time="300ms" />. <break time="300ms" />"
        ' becomes ". <break time="300ms" /><break time="300ms" />". One pass handles
        ' non-overlapping pairs only.
        t = Regex.Replace(t, "(<break time=""\d+ms"" />)(\W*)(<break time=""\d+ms"" />)", "$2$1$3")
        Dim ip As UInt32
        Dim ms As Integer
        Dim nt As New StringBuilder
        ' A match runs from one break to another across whitespace and any tags, breaks included.
        ' So a chain of several breaks separated only by tags or whitespace is one match.
        For Each m As Match In Regex.Matches(t, "<break time=""\d+ms"" />[\s\r\n]*((<[^<>]+?>)[\s\r\n]*)*<break time=""\d+ms"" />")
            ' The match's durations are summed. "<break time="200ms" /></speak-narration><break
            ' time="400ms" />" becomes "</speak-narration><break time="600ms" />". The tags in
            ' between keep their order and the single break follows them.
            Dim mt2 As MatchCollection = Regex.Matches(m.Value, "(?<=time="")\d+(?=ms"")")
            ms = 0
            For Each m2 As Match In mt2
                ms += Val(m2.Value)
            Next
            ' Text between matches is copied unchanged; ip marks the end of the last match.
            nt.Append(t.Substring(ip, m.Index - ip))
            ip = m.Index + m.Length
            nt.Append(Regex.Replace(m.Value, "<break time=""\d+ms"" />", ""))
            If ms > 0 Then nt.Append("<break time=""" & ms & "ms"" />")
        Next
        nt.Append(t.Substring(ip))
        t = nt.ToString
    End Sub

    ''' <summary>
    ''' Parses t as one XML document and visits the speech and lat elements in document order.
    ''' Consecutive elements of the same kind join one section and a change of kind starts a new
    ''' one. Speech text gets its tag's pitch and speed prefix and lat text none. For
    ''' &lt;r&gt;&lt;speak-narration&gt;A&lt;/speak-narration&gt;&lt;lat&gt;B&lt;/lat&gt;&lt;speak-direct&gt;C&lt;/speak-direct&gt;&lt;/r&gt;
    ''' the result is the narration prefix + "A", then "|B|", then the direct prefix + "C".
    ''' </summary>
    Public Shared Function MIXElan(ByVal t As String, Optional ByVal noLines As Boolean = True, Optional ByVal blockNum As Integer = -1) As String
        Dim spStr As String = "\pause{" & kbs.Settings.speakpause1 & "ms}"
        Dim stags As New Dictionary(Of String, String) From {
            {"speak-pause", spStr},
            {"speak-narration", "\abspitch{" & Settings.speakpitch1 & "}\absspeed{" & kbs.Settings.speakspeed1 & "}"}, _
            {"speak-direct", "\abspitch{" & Settings.speakpitch2 & "}\absspeed{" & kbs.Settings.speakspeed2 & "}"}, _
            {"speak-direct-alt", "\abspitch{" & Settings.speakpitch3 & "}\absspeed{" & kbs.Settings.speakspeed3 & "}"}, _
            {"speak-author", "\abspitch{" & Settings.speakpitch4 & "}\absspeed{" & kbs.Settings.speakspeed4 & "}"}
            }

        Dim nt As XmlNode
        Dim xdoc As XmlDocument

        Dim secList As New List(Of String())
        Dim sb As StringBuilder
        xdoc = New XmlDocument
        ' With no resolver, LoadXml does not fetch external DTDs or entities; t must still be
        ' well-formed with a single root.
        xdoc.XmlResolver = Nothing
        xdoc.LoadXml(t)
        Dim bt As Dictionary(Of String, String) = stags
        Dim n As String()

        'parse speech tags and assign sections to lang/speech tag pattern lists
        For Each nt In xdoc.SelectNodes("//speak-narration|//speak-direct|//speak-direct-alt|//speak-author|//lat")
            'assign sections to the lang/speech tags pattern list
            If nt.Name = "lat" Then
                ' Each section is an array of text and kind, "1" for lat and "0" for speech. n
                ' refers to the array stored in the list, so appending to n(0) extends the last
                ' section in place.
                If secList.Count > 0 AndAlso secList(secList.Count - 1)(1) = "1" Then
                    n = secList(secList.Count - 1)
                    n(0) &= OwnText(nt)
                Else
                    secList.Add({OwnText(nt), "1"})
                End If
            Else
                If secList.Count > 0 AndAlso secList(secList.Count - 1)(1) = "0" Then
                    n = secList(secList.Count - 1)
                    n(0) &= bt(nt.Name) & OwnText(nt)
                Else
                    secList.Add({bt(nt.Name) & OwnText(nt), "0"})
                End If
            End If
        Next

        Dim i As Integer
        sb = New StringBuilder

        ' Sections are joined with "|"; an input with no matching elements returns "".
        For i = 0 To secList.Count - 1
            If i > 0 Then sb.Append("|")
            sb.Append(secList(i)(0))
        Next

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Collects a node's text recursively but leaves out nested speech and lat elements, since the
    ''' loop in MIXElan visits those as their own sections. Text, CDATA and whitespace nodes count;
    ''' comments and processing instructions do not.
    ''' </summary>
    Private Shared Function OwnText(ByVal node As XmlNode) As String
        Dim sb As New StringBuilder
        For Each cn As XmlNode In node.ChildNodes
            Select Case cn.Name
                ' Child nodes are matched by name; text nodes are named "#text", so they reach
                ' Case Else.
                Case "speak-narration", "speak-direct", "speak-direct-alt", "speak-author", "lat"
                Case Else
                    If cn.NodeType = XmlNodeType.Element Then
                        sb.Append(OwnText(cn))
                    ElseIf cn.NodeType = XmlNodeType.Text OrElse cn.NodeType = XmlNodeType.CDATA OrElse cn.NodeType = XmlNodeType.Whitespace OrElse cn.NodeType = XmlNodeType.SignificantWhitespace Then
                        sb.Append(cn.Value)
                    End If
            End Select
        Next
        Return sb.ToString
    End Function
    Public Shared Function MIX(ByVal t As String, Optional ByVal noLines As Boolean = True, Optional ByVal blockNum As Integer = -1)
        Dim tg As String()
        ' The split happens on both opening and closing lat tags, so "a<lat>b</lat>c" gives {"a",
        ' "b", "c"}.
        tg = Regex.Split(t, "</?lat>")
        For i As Integer = 0 To tg.Length - 1
            If i > 0 Then
                ' Every piece after the first gets an opening narration tag in front.
                tg(i) = "<speak-narration>" & tg(i)
            End If
            Dim s As String = CloseXMLTags(tg(i))
        Next

        Return t
    End Function

    ''' <summary>
    ''' Appends closing tags for opening tags left open, the last opened first. A close tag
    ''' removes an entry only when it matches the newest one. Self-closing tags are ignored.
    ''' </summary>
    Private Shared Function CloseXMLTags(ByVal t As String) As String
        Dim el As New Stack(Of String), stringCls As String
        For Each m As Match In Regex.Matches(t, "<[^>]+?>")
            ' Self-closing tags, with or without a space before the slash, open nothing and are
            ' skipped.
            If m.Value.EndsWith("/>") OrElse m.Value.EndsWith("/ >") Then Continue For
            If m.Value.StartsWith("</") Then 'this is a closing tag
                ' A closing tag is turned back into its opening form and compared as whole text.
                ' "</b>" becomes "<b>" and pops only if the newest entry is exactly "<b>".
                stringCls = "<" & m.Value.Substring(2)
                If el.Count > 0 AndAlso el.Peek = stringCls Then el.Pop()
            Else 'this is an opening tag
                el.Push(m.Value)
            End If
        Next
        ' Entries left on the stack are closed newest first, so "x<a><b>y" returns
        ' "x<a><b>y</b></a>".
        While el.Count > 0
            stringCls = el.Pop
            stringCls = "</" & stringCls.Substring(1)
            t &= stringCls
        End While
        Return t
    End Function
End Class
End Namespace
