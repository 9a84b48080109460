' Turns a tokenized Prompt into markup that a speech engine reads: tagged text with backslash
' commands (LayoutELAN), an SSML document (LayoutSSML), or a simpler speak XML (LayoutXML), plus
' an unformatted plain-text variant. The abstract converter walks the tokens in Convert and keeps
' a StyleStack of open style IDs, which GetStyle folds into one effective style. Convert then
' calls the subclass's WriteHeader, WriteText, WritePause, WriteFooter and Result in that order.
' The three speech subclasses remember the last pitch, speed and voice they wrote, so they emit a
' new tag only when the effective style changes. They also hold pauses until the next non-blank
' text or the footer. Announce strings from the style presets are expanded with placeholders, tag
' replacement, number spelling and inline pause markers before they are written.
Namespace belvinia.TextProcessing

    Friend MustInherit Class LayoutConverter
        ''' <summary>
        ''' Matches a #(number, code, digit) marker in announce text. Group 1 is an optionally
        ''' negative number that may contain spaces and one comma- or dot-separated fraction. Group
        ''' 2 is a digit 0–6 or one of the listed letters, and group 3 is a digit 0–4. All three
        ''' groups go to modNumeric.NumberToString.
        ''' </summary>
        Dim numResult As New System.Text.RegularExpressions.Regex("#\((\-?[\d ]+(?:[\,\.]\d+)?), *([0-6ИРДВТПирдвтп]), *([0-4])\)")
        ''' <summary>
        ''' Captures the host part after a scheme and its slashes, up to the next slash; ShortUrl
        ''' uses it for the %urls% placeholder.
        ''' </summary>
        Dim rgShortUrl As New System.Text.RegularExpressions.Regex("(?:http|https|ftp|file):/+([^/]+)")
        ''' <summary>
        ''' Read from settings when the converter is created. When False, Foreign style tokens are
        ''' never pushed or popped, and the XML writers keep a single voice.
        ''' </summary>
        Public Property BiLang As Boolean = SettingsContainer.Settings.TTS.BiLang.Enabled

        Protected Prompt As Prompt
        ''' <summary>
        ''' IDs of the currently open styles in opening order. Convert resets it to just Narration,
        ''' processnode pushes and pops it, and GetStyle folds it into one style.
        ''' </summary>
        Protected ReadOnly StyleStack As New StyleStack()
        Protected MustOverride Function Result() As String

        Protected Friend MustOverride ReadOnly Property Styles As kbTextToSpeech.SpeechStylePreset
        ''' <summary>
        ''' ID of the most recent image token, substituted for %img% in announces; Convert resets it
        ''' to 0.
        ''' </summary>
        Private img As Integer = 0
        Protected MustOverride Sub WriteText(ByVal text As String)
        Protected MustOverride Sub WritePause(ByVal ms As Integer)

        ''' <summary>
        ''' Picks the writer from settings. XMLLayout off gives LayoutELAN, XMLLayout on with the
        ''' SAPI4 API gives LayoutSSML, and any other API gives LayoutXML. Without an argument the
        ''' shared settings are used.
        ''' </summary>
        Public Shared Function GetLayoutConverter(Optional ByVal Settings As kbSettings = Nothing) As LayoutConverter
            If Settings Is Nothing Then Settings = SettingsContainer.Settings

            If Not Settings.TTS.XMLLayout Then
                Return New LayoutELAN()
            ElseIf Settings.TTS.API = kbSettings.enAPILayer.SAPI4 Then
                Return New LayoutSSML()
            Else
                Return New LayoutXML()
            End If
        End Function

        Public Property TagRep As kbTagReplacer

        ''' <summary>
        ''' Expands a preset announce string and writes it. Placeholders are replaced first, then
        ''' TagRep tags, then #(…) number markers are spelled out. The result then goes to
        ''' ForEachRegex, which receives WritePause for each %digits% match (the digits as
        ''' milliseconds) and WriteText for the text. Example: "Link%300%%urln%" after a link with
        ''' index 0 becomes "Link%300%1" before that last step.
        ''' </summary>
        Protected Sub WriteAnnounce(ByVal s As String)
            If String.IsNullOrEmpty(s) Then Return
            s = s.Replace("%br%", vbCrLf)
            s = s.Replace("%img%", img)
            ' The %url% family of placeholders is only expanded once a hyperlink token has been
            ' processed; before that they stay in the text.
            If HyperLinkWriter.LastLink IsNot Nothing Then
                ' index is zero-based, so the spoken number is index + 1.
                s = s.Replace("%urln%", HyperLinkWriter.LastLink.index + 1)
                s = s.Replace("%url%", HyperLinkWriter.LastLink.href)
                s = s.Replace("%urls%", ShortUrl(HyperLinkWriter.LastLink.href))
            End If

            If TagRep IsNot Nothing Then s = TagRep.ReplaceTags(s, False)
            ' The tag replacer can empty the string, in which case nothing is written.
            If String.IsNullOrEmpty(s) Then Return

            s = numResult.Replace(s, New System.Text.RegularExpressions.MatchEvaluator(Function(n As System.Text.RegularExpressions.Match)
                                                                                           Return modNumeric.NumberToString(n.Groups(1).Value, n.Groups(2).Value, n.Groups(3).Value)
                                                                                       End Function))
            If String.IsNullOrEmpty(s) Then Return

            ForEachRegex(s, "%(\d+)%", New System.Action(Of System.Text.RegularExpressions.Match)(Sub(m As System.Text.RegularExpressions.Match) WritePause(CInt(m.Groups(1).Value))), AddressOf WriteText, System.Text.RegularExpressions.RegexOptions.None)
        End Sub

        ''' <summary>
        ''' Returns the host part of u when u starts with http, https, ftp or file followed by a
        ''' colon and slashes; any other string comes back unchanged.
        ''' </summary>
        Private Function ShortUrl(ByVal u As String) As String
            Dim Result As Text.RegularExpressions.Match = rgShortUrl.Match(u)
            If Result.Success Then
                Return Result.Groups(1).Value
            Else
                Return u
            End If
        End Function

        ''' <summary>
        ''' Number of source characters in the tokens that Convert skipped before FromParagraph. It
        ''' counts the text length for text tokens, the original length for replacements, and 2 for
        ''' each skipped newline.
        ''' </summary>
        Public ReadOnly Property offset As Integer
            Get
                Return _offset
            End Get
        End Property
        Private _offset As Integer

        ''' <summary>
        ''' The FromParagraph value passed to the last Convert call.
        ''' </summary>
        Public ReadOnly Property paragraphoffset As Integer
            Get
                Return _poffset
            End Get
        End Property

        Private _poffset As Integer
        ''' <summary>
        ''' Produces an unformatted version of the prompt through a LayoutConverterPlainText that
        ''' borrows this converter's Styles.
        ''' </summary>
        Public Overridable Function ConvertToPlainText(ByVal Prompt As Prompt, Optional ByVal FromParagraph As Integer = 0) As String
            Dim x As New LayoutConverterPlainText(Me)
            Return x.Convert(Prompt, FromParagraph)
        End Function

        ''' <summary>
        ''' Runs one conversion. State is reset here so the same instance can be reused, and
        ''' Narration is pushed as the base style so GetStyle always finds it at the bottom of the
        ''' stack. A null prompt returns an empty string without calling the subclass.
        ''' </summary>
        Public Function Convert(ByVal Prompt As Prompt, Optional ByVal FromParagraph As Integer = 0) As String
            If Prompt Is Nothing Then Return ""

            Me.Prompt = Prompt
            Me.StyleStack.Clear()
            img = 0

            Me.StyleStack.Push(kbTextToSpeech.SpeechStyleID.Narration)
            WriteHeader()

            Dim newlines As Integer = 0
            _offset = 0
            _poffset = FromParagraph
            ' Tokens before paragraph FromParagraph are skipped but measured into _offset. The
            ' newline counter is bumped before the check, so the newline that reaches
            ' FromParagraph is itself written. Example: FromParagraph 2 skips everything up to and
            ' including the first newline, adding its 2 characters, then processes tokens from the
            ' second newline on.
            For Each a As Token In Prompt
                If a.Type = Token.TokenType.newline Then newlines += 1
                If newlines >= FromParagraph Then
                    processnode(a)
                Else
                    If a.Type = Token.TokenType.text Then
                        _offset += a.Cast.Text.re.Length
                    ElseIf a.Type = Token.TokenType.replace Or a.Type = Token.TokenType.dicreplace Then
                        _offset += a.Cast.Replace.OriginalString.Length
                    ElseIf a.Type = Token.TokenType.newline Then
                        _offset += 2
                    End If
                End If
            Next

            WriteFooter()
            Return Result()
        End Function

        ''' <summary>
        ''' Folds the stack into one effective style, bottom to top. Each absolute style overwrites
        ''' speed, pitch, silences and announces, so the topmost absolute style wins. Relative
        ''' styles add their pitch and speed, each ID at most once even if pushed twice, and that
        ''' sum is added after the loop. Example: an absolute speed 5 below a relative +2 pushed
        ''' twice gives speed 7. IDs missing from Styles are skipped.
        ''' </summary>
        Protected Function GetStyle() As kbTextToSpeech.SpeechStyle
            Dim res As New kbTextToSpeech.SpeechStyle(Nothing)

            Dim rel As New kbTextToSpeech.SpeechStyle(Nothing), processed As New HashSet(Of kbTextToSpeech.SpeechStyleID)

            For Each sid As kbTextToSpeech.SpeechStyleID In StyleStack

                Dim s As kbTextToSpeech.SpeechStyle = Nothing
                If Styles.GetStyle(sid, s) Then
                    If s.IsRelative Then
                        If processed.Contains(sid) = False Then
                            rel.Pitch += s.Pitch
                            rel.Speed += s.Speed
                            processed.Add(sid)
                        End If

                    Else
                        res.Speed = s.Speed
                        res.Pitch = s.Pitch
                        res.ForeSilence = s.ForeSilence
                        res.AfterSilence = s.AfterSilence
                        res.ForeAnnounce = s.ForeAnnounce
                        res.AfterAnnounce = s.AfterAnnounce
                    End If

                End If
            Next
            res.Pitch += rel.Pitch
            res.Speed += rel.Speed

            Return res

        End Function

        ''' <summary>
        ''' Dispatches one token to the writers. A style token opens or closes a style, with that
        ''' style's silence and announce around the change. On close the announce comes before the
        ''' silence, mirroring the order used on open.
        ''' </summary>
        Protected Overridable Sub processnode(ByVal nn As Token)
            Select Case nn.Type

                Case Token.TokenType.text
                    WriteText(nn.Cast.Text.re)

                Case Token.TokenType.replace, Token.TokenType.dicreplace
                    WriteText(nn.Cast.Replace.ReplacementString)

                Case Token.TokenType.style
                    Dim s As Token.Style = nn.Cast.Style
                    Dim ss As kbTextToSpeech.SpeechStyle = Nothing
                    If Styles.GetStyle(s.rd, ss) Then
                        If s.Active Then
                            ' With BiLang off, Foreign still writes its silences and announces but
                            ' never changes the stack, so GetStyle and voice selection ignore it.
                            If BiLang Or s.rd <> kbTextToSpeech.SpeechStyleID.Foreign Then StyleStack.Push(s.rd)
                            WritePause(ss.ForeSilence)
                            WriteAnnounce(ss.ForeAnnounce)
                        Else
                            WriteAnnounce(ss.AfterAnnounce)
                            WritePause(ss.AfterSilence)
                            ' Pop removes the latest occurrence of this ID rather than the top, so
                            ' overlapping styles can close in any order.
                            If BiLang Or s.rd <> kbTextToSpeech.SpeechStyleID.Foreign Then StyleStack.Pop(s.rd)
                        End If
                    Else
                        ' Every style token must exist in the current preset; an unknown ID stops
                        ' the conversion with an exception.
                        Throw New Exception(String.Format("Style {0} not found", s.rd))
                    End If
                Case Token.TokenType.punctuation
                    Dim p As Token.Punctuation = nn.Cast.Punctuation
                    Dim pause As Integer = GetPause(p.PunctuationMark)
                    ' Zero or negative pause values are dropped here.
                    If pause > 0 Then WritePause(pause)
                Case Token.TokenType.newline
                    WriteText(vbCrLf)

                Case Token.TokenType.img
                    Dim i As Token.Image = nn.Cast.Image
                    ' Stored before the announces so that %img% expands to this image's ID.
                    img = i.ImageID

                    Dim w As kbTextToSpeech.SpeechStyle = Styles.Img

                    WritePause(w.ForeSilence)
                    WriteAnnounce(w.ForeAnnounce)
                    WriteAnnounce(w.AfterAnnounce)
                    WritePause(w.AfterSilence)

                ' Block tokens produce no output.
                Case Token.TokenType.block

                Case Token.TokenType.hyperlink
                    Dim k As Token.Hyperlink = nn.Cast.Hyperlink
                    ' Registered before the announces so that %url%, %urln% and %urls% refer to
                    ' this link.
                    HyperLinkWriter.AddLink(k.href, k.Text, k.LinkIndex)
                    Dim w As kbTextToSpeech.SpeechStyle = Styles.Url
                    WritePause(w.ForeSilence)
                    WriteAnnounce(w.ForeAnnounce)

                    ' Blank link text is not spoken; only the announces mark the link.
                    If Not String.IsNullOrWhiteSpace(k.Text) Then WriteText(k.Text)

                    WriteAnnounce(w.AfterAnnounce)
                    WritePause(w.AfterSilence)

            End Select
        End Sub

        ''' <summary>
        ''' Created on first access, so LastLink comes from one writer for the converter's lifetime
        ''' unless the setter replaces it.
        ''' </summary>
        Friend Property HyperLinkWriter As kbHyperLinksWriter
            Get
                If _HyperLinkWriter Is Nothing Then _HyperLinkWriter = New kbHyperLinksWriter
                Return _HyperLinkWriter
            End Get
            Set(ByVal value As kbHyperLinksWriter)
                _HyperLinkWriter = value
            End Set
        End Property
        Dim _HyperLinkWriter As kbHyperLinksWriter

        ''' <summary>
        ''' Maps a punctuation mark to its pause in ms from the preset. "emptyline" is a named mark,
        ''' and any other value falls back to the Narration style's after-silence.
        ''' </summary>
        Protected Function GetPause(ByVal ptype As String) As Integer
            Select Case ptype
                Case "…"
                    Return Styles.Pauses.Ellip
                Case "."
                    Return Styles.Pauses.Dot
                Case "!"
                    Return Styles.Pauses.Excl
                Case "?"
                    Return Styles.Pauses.Quest
                Case ","
                    Return Styles.Pauses.Comma
                Case ";"
                    Return Styles.Pauses.Semicol
                Case ":"
                    Return Styles.Pauses.Colon
                Case "emptyline"
                    Return Styles.Pauses.EmptyLine
                Case Else
                    Return Styles.Narration.AfterSilence
            End Select
        End Function

        Protected Overridable Sub WriteHeader()
        End Sub
        Protected Overridable Sub WriteFooter()
        End Sub
    End Class

    ''' <summary>
    ''' List used as a stack of style IDs; duplicates are allowed, and iteration follows push order.
    ''' </summary>
    Friend Class StyleStack
        Inherits List(Of kbTextToSpeech.SpeechStyleID)

        Public Sub Push(ByVal s As kbTextToSpeech.SpeechStyleID)
            Me.Add(s)
        End Sub

        ''' <summary>
        ''' Removes the most recent entry equal to s; if s is absent the list is unchanged.
        ''' </summary>
        Public Sub Pop(ByVal s As kbTextToSpeech.SpeechStyleID)
            For i As Integer = Me.Count - 1 To 0 Step -1
                If Me.Item(i) = s Then
                    Me.RemoveAt(i)
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' Top of the stack, or Narration when the stack is empty.
        ''' </summary>
        Public Function Peek() As kbTextToSpeech.SpeechStyleID
            If Me.Count = 0 Then Return kbTextToSpeech.SpeechStyleID.Narration
            Return Me.Last
        End Function

    End Class

    ''' <summary>
    ''' Writes plain text interleaved with backslash commands for absolute pitch, absolute speed and
    ''' pauses.
    ''' </summary>
    Friend Class LayoutELAN
        Inherits LayoutConverter

        ''' <summary>
        ''' Last pitch and speed written, with 0 meaning none written yet; a style value of 0 never
        ''' emits a command.
        ''' </summary>
        Dim Pitch, Speed As Single
        ''' <summary>
        ''' Milliseconds collected from WritePause, emitted as one \pause command before the next
        ''' non-blank text or at the footer.
        ''' </summary>
        Dim PauseDelayed As Integer = 0

        Dim output As Text.StringBuilder

        Protected Overrides Sub WriteHeader()
            output = New Text.StringBuilder
            PauseDelayed = 0
            Pitch = 0
            Speed = 0
            ' Output always begins with a dot.
            output.Append(".")
        End Sub

        Protected Overrides Sub WriteText(ByVal text As String)
            If String.IsNullOrEmpty(text) Then Return
            Dim st As kbTextToSpeech.SpeechStyle = GetStyle()

            ' Whitespace-only text is appended without flushing the pause or changing pitch or
            ' speed, so pauses around line breaks add up into a single command. Example: a 200 ms
            ' comma pause, then a newline, then a word produce the newline, then \pause{200ms},
            ' then the word.
            If Not String.IsNullOrWhiteSpace(text) Then
                If st.Pitch <> 0 And st.Pitch <> Pitch Then
                    Pitch = st.Pitch
                    output.Append("\abspitch{")
                    output.Append(st.Pitch.ToString("0"))
                    output.Append("}")
                End If

                If st.Speed <> 0 And st.Speed <> Speed Then
                    Speed = st.Speed
                    output.Append("\absspeed{")
                    output.Append(st.Speed.ToString("0"))
                    output.Append("}")
                End If

                WritePauseDelayed()
            End If

            output.Append(Clean(text))
        End Sub

        Protected Overrides Sub WritePause(ByVal ms As Integer)
            ' Only positive values are added.
            If ms > 0 Then PauseDelayed += ms
        End Sub

        Private Sub WritePauseDelayed()
            If PauseDelayed <= 0 Then Return
            output.Append("\pause{")
            output.Append(PauseDelayed)
            output.Append("ms}")
            PauseDelayed = 0
        End Sub

        Protected Overrides Sub WriteFooter()
            WritePauseDelayed()
        End Sub

        ''' <summary>
        ''' Removes a &lt; that sits directly before a run of word characters ending in ё, or
        ''' directly after a run starting with ё; both matches ignore case.
        ''' </summary>
        Protected Overrides Function Result() As String
            Dim s As String = output.ToString

            s = System.Text.RegularExpressions.Regex.Replace(s, "\<(\w*?ё)", "$1", Text.RegularExpressions.RegexOptions.IgnoreCase)
            s = System.Text.RegularExpressions.Regex.Replace(s, "(ё\w*?)\<", "$1", Text.RegularExpressions.RegexOptions.IgnoreCase)

            Return s
        End Function

        ''' <summary>
        ''' Normalizes a text fragment before it is appended: spacing, repeated marks, long
        ''' capitalized runs, line breaks and dash characters.
        ''' </summary>
        Private Function Clean(ByVal t As String) As String

            If String.IsNullOrEmpty(t) Then Return String.Empty
            'replace looks like space, but it's not
            t = t.Replace(Chr(160), " "c)
            'replace multiple spaces with one
            t = System.Text.RegularExpressions.Regex.Replace(t, " {2,}", " ")
            'avoid multiple tokens
            t = System.Text.RegularExpressions.Regex.Replace(t, "\?{4,}", "???")
            t = System.Text.RegularExpressions.Regex.Replace(t, "!{4,}", "!!!")
            t = System.Text.RegularExpressions.Regex.Replace(t, "<{2,}", "<")
            t = System.Text.RegularExpressions.Regex.Replace(t, ">{2,}", ">")
            t = System.Text.RegularExpressions.Regex.Replace(t, "(&lt;){2,}", "&lt;")
            t = System.Text.RegularExpressions.Regex.Replace(t, "(&gt;){2,}", "&gt;")

            'remove long sequences of uppercase letters
            t = System.Text.RegularExpressions.Regex.Replace(t, "([А-ЯЁ])([А-ЯЁ]{11,})", Function(m As System.Text.RegularExpressions.Match) m.Groups(1).Value & m.Groups(2).Value.ToLower)

            ' Turns a lone LF into CRLF. The lookbehind needs a preceding non-CR character, so an
            ' LF at the very start of the fragment is left alone.
            t = System.Text.RegularExpressions.Regex.Replace(t, "(?<=[^\r])\n", vbCrLf)
            ' Turns a CR that is not followed by LF into CRLF. A CR at the very end of the
            ' fragment has no following character, so it stays as it is.
            t = System.Text.RegularExpressions.Regex.Replace(t, "\r([^\n])", vbCrLf & "$1")

            'replace long dashs with hyphen
            t = System.Text.RegularExpressions.Regex.Replace(t, "[\u058A\u05BE\u2010\u2011\u2012\u2013\u2014\u2015\u2E3A\u2E3B\u2E40\uFE58\uFE63\uFF0D]", "-")

            Return t
        End Function

        ''' <summary>
        ''' Reads the ELAN preset from the shared settings on every access.
        ''' </summary>
        Protected Friend Overrides ReadOnly Property Styles As kbTextToSpeech.SpeechStylePreset
            Get
                Return SettingsContainer.Settings.TTS.StylesELAN
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Produces text only. Pauses are discarded, and processnode handles just text, newline,
    ''' replacement and hyperlink tokens, so styles, images, punctuation pauses and announces never
    ''' appear.
    ''' </summary>
    Friend Class LayoutConverterPlainText
        Inherits LayoutConverter

        ''' <summary>
        ''' Converter whose Styles this one reports.
        ''' </summary>
        Private BaseLayout As LayoutConverter
        Private output As System.Text.StringBuilder

        ''' <summary>
        ''' Overridden to convert directly; the base version would build another
        ''' LayoutConverterPlainText.
        ''' </summary>
        Public Overrides Function ConvertToPlainText(ByVal Prompt As Prompt, Optional ByVal FromParagraph As Integer = 0) As String
            Return Convert(Prompt, FromParagraph)
        End Function

        Protected Overrides Function Result() As String
            Return output.ToString
        End Function

        Sub New(ByVal BaseLayout As LayoutConverter)
            Me.BaseLayout = BaseLayout
        End Sub

        Protected Friend Overrides ReadOnly Property Styles As kbTextToSpeech.SpeechStylePreset
            Get
                Return BaseLayout.Styles
            End Get
        End Property

        Protected Overrides Sub WritePause(ByVal ms As Integer)
        End Sub

        Protected Overrides Sub WriteHeader()
            ' The buffer exists only after WriteHeader, which Convert calls before any token.
            output = New System.Text.StringBuilder()
        End Sub

        Public Property HideTags As Boolean = False
        Public Property HideEmph As Boolean = False

        Protected Overrides Sub WriteText(ByVal text As String)
            output.Append(text)
        End Sub

        Protected Overrides Sub processnode(ByVal nn As Token)
            Select Case nn.Type
                Case Token.TokenType.text
                    WriteText(nn.Cast.Text.re)
                Case Token.TokenType.newline
                    WriteText(vbCrLf)
                Case Token.TokenType.replace, Token.TokenType.dicreplace
                    ' HideEmph writes the source text of a replacement instead of its substitute.
                    If HideEmph Then
                        WriteText(nn.Cast.Replace.OriginalString)
                    Else
                        WriteText(nn.Cast.Replace.ReplacementString)
                    End If
                Case Token.TokenType.hyperlink
                    WriteText(nn.Cast.Hyperlink.Text)
            End Select
        End Sub
    End Class

    ''' <summary>
    ''' Builds an SSML document. It has a speak root, a new voice element at each engine switch when
    ''' BiLang is on, and prosody elements that hold the text and break elements.
    ''' </summary>
    Friend Class LayoutSSML
        Inherits LayoutConverter

        Private x As Xml.XmlDocument
        Private xRoot, xEng, xn As Xml.XmlNode

        Dim Pitch, Speed As Single
        'text language
        Dim Engine As String

        ''' <summary>
        ''' Pending pause in ms, flushed as a break into the current prosody element.
        ''' </summary>
        Private DelayedPause As Integer = 0

        Protected Overrides Sub WriteHeader()
            x = New Xml.XmlDocument
            x.AppendChild(x.CreateXmlDeclaration("1.0", "utf-8", String.Empty))

            xRoot = x.CreateElement("speak")
            xRoot.Attributes.Append(x.CreateAttribute("version")).Value = "1.0"
            xRoot.Attributes.Append(x.CreateAttribute("xmlns")).Value = "http://www.w3.org/2001/10/synthesis"
            xRoot.Attributes.Append(x.CreateAttribute("xml", "lang", "xml")).Value = "ru-RU"

            x.AppendChild(xRoot)
            ' Clearing xEng forces the next non-blank text to choose a voice and open a prosody
            ' element.
            xEng = Nothing
            xn = Nothing

        End Sub

        Protected Overrides Sub WriteFooter()
            WritePauseDelayed()
        End Sub

        Protected Overrides Sub WriteText(ByVal text As String)
            ' Whitespace-only text goes into the innermost open element without touching style,
            ' voice or pauses.
            If String.IsNullOrWhiteSpace(text) Then
                If xn IsNot Nothing Then
                    xn.AppendChild(x.CreateNode(Xml.XmlNodeType.Text, "", "")).Value = text
                ElseIf xEng IsNot Nothing Then
                    xEng.AppendChild(x.CreateNode(Xml.XmlNodeType.Text, "", "")).Value = text
                ElseIf xRoot IsNot Nothing Then
                    xRoot.AppendChild(x.CreateNode(Xml.XmlNodeType.Text, "", "")).Value = text
                End If
                Return
            End If

            Dim st As kbTextToSpeech.SpeechStyle = GetStyle()

            Dim newEng As String
            ' Foreign anywhere in the stack selects the second engine, not only when it is on top.
            If BiLang AndAlso Me.StyleStack.Contains(kbTextToSpeech.SpeechStyleID.Foreign) Then
                newEng = SettingsContainer.Settings.TTS.BiLang.Engine
            Else
                newEng = SettingsContainer.Settings.TTS.Engine
            End If

            ' A voice change clears xn, so a fresh prosody element opens under the new voice. With
            ' BiLang off, all text stays under the root.
            If xEng Is Nothing OrElse newEng <> Engine Then

                If BiLang Then
                    xEng = xvoice(newEng)
                    xRoot.AppendChild(xEng)
                Else
                    xEng = xRoot
                End If
                Engine = newEng
                xn = Nothing
            End If

            ' Opens a new prosody element for the first text under a voice and whenever pitch or
            ' speed differs from the last written values.
            If (xn Is Nothing OrElse st.Pitch <> Pitch) Or (st.Speed <> Speed) Then
                xn = xprosody(st)
                Pitch = st.Pitch
                Speed = st.Speed
                xEng.AppendChild(xn)
            End If
            ' Pauses are flushed after xn is set, so the break lands in the same element as the
            ' text that follows.
            WritePauseDelayed()

            xn.AppendChild(x.CreateNode(Xml.XmlNodeType.Text, "", "")).Value = text
        End Sub

        Protected Overrides Sub WritePause(ByVal ms As Integer)
            DelayedPause += ms
        End Sub

        Private Sub WritePauseDelayed()
            ' Pauses that arrive before any prosody element exists stay pending until one does.
            If xn Is Nothing Or DelayedPause = 0 Then Return
            xn.AppendChild(xpause(DelayedPause))
            DelayedPause = 0
        End Sub

        Private Function xpause(ByVal ms As Integer) As Xml.XmlNode
            Dim p As Xml.XmlNode = x.CreateElement("break")
            p.Attributes.Append(x.CreateAttribute("time")).Value = ms & "ms"
            Return p
        End Function

        ''' <summary>
        ''' Maps integer pitch -2 to 2 onto the SSML levels x-low through x-high, and anything else
        ''' onto default. The speed is written unchanged as the rate. A style's Single pitch is
        ''' converted to Integer on the call, so a non-integer pitch is rounded first.
        ''' </summary>
        Private Function xprosody(ByVal pitch As Integer, ByVal speed As Decimal) As Xml.XmlNode
            'Prosody
            Dim p As String
            Select Case pitch
                Case -2
                    p = "x-low"
                Case -1
                    p = "low"
                Case 0
                    p = "medium"
                Case 1
                    p = "high"
                Case 2
                    p = "x-high"
                Case Else
                    p = "default"
            End Select

            Dim ppitch As Xml.XmlNode = x.CreateElement("prosody")
            ppitch.Attributes.Append(x.CreateAttribute("pitch")).Value = p
            ppitch.Attributes.Append(x.CreateAttribute("rate")).Value = speed
            Return ppitch
        End Function

        Private Function xprosody(ByVal style As kbTextToSpeech.SpeechStyle) As Xml.XmlNode
            Return xprosody(style.Pitch, style.Speed)
        End Function

        Private Function xvoice(ByVal vname As String) As Xml.XmlNode
            Dim xv As Xml.XmlNode = x.CreateElement("voice")
            xv.Attributes.Append(x.CreateAttribute("name")).Value = vname
            Return xv
        End Function

        Protected Overrides Function Result() As String
            ' The document's outer XML includes the XML declaration added in WriteHeader.
            Return x.OuterXml
        End Function

        Protected Friend Overrides ReadOnly Property Styles As kbTextToSpeech.SpeechStylePreset
            Get
                Return SettingsContainer.Settings.TTS.StylesSSML
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Builds a simpler speak XML with nested pitch and rate elements, silence pauses and optional
    ''' voice elements; Result returns only the root's content.
    ''' </summary>
    Friend Class LayoutXML
        Inherits LayoutConverter

        Private x As Xml.XmlDocument
        Private xRoot, xEng, xn As Xml.XmlNode

        Dim Pitch, Speed As Single
        'text language
        Dim Engine As String

        Private DelayedPause As Integer = 0

        Protected Overrides Sub WriteHeader()
            ' MinValue differs from any real style value, so the first non-blank text always opens
            ' pitch and rate elements.
            Pitch = Single.MinValue
            Speed = Single.MinValue
            x = New Xml.XmlDocument
            x.PreserveWhitespace = True
            xRoot = x.CreateElement("speak")
            x.AppendChild(xRoot)
            xEng = xRoot
            xn = xRoot

        End Sub

        Protected Overrides Sub WriteFooter()
            WritePauseDelayed()
        End Sub

        Protected Overrides Sub WriteText(ByVal text As String)

            If String.IsNullOrWhiteSpace(text) Then
                If xn IsNot Nothing Then
                    xn.AppendChild(x.CreateNode(Xml.XmlNodeType.Text, "", "")).Value = text
                ElseIf xEng IsNot Nothing Then
                    xEng.AppendChild(x.CreateNode(Xml.XmlNodeType.Text, "", "")).Value = text
                ElseIf xRoot IsNot Nothing Then
                    xRoot.AppendChild(x.CreateNode(Xml.XmlNodeType.Text, "", "")).Value = text
                End If
                Return
            End If

            Dim st As kbTextToSpeech.SpeechStyle = GetStyle()

            Dim newEng As String
            If BiLang AndAlso Me.StyleStack.Contains(kbTextToSpeech.SpeechStyleID.Foreign) Then
                'changing TTS engine
                newEng = SettingsContainer.Settings.TTS.BiLang.Engine
            Else
                newEng = SettingsContainer.Settings.TTS.Engine
            End If

            ' Unlike LayoutSSML, the voice switches only when BiLang is on. A switch also resets
            ' xn and the remembered pitch and speed, so new pitch and rate elements follow.
            If xEng Is Nothing OrElse (BiLang And (newEng <> Engine)) Then
                If BiLang Then
                    xEng = xvoice(newEng)
                    xRoot.AppendChild(xEng)
                Else
                    xEng = xRoot
                End If

                Engine = newEng
                xn = xEng
                Pitch = Single.MinValue
                Speed = Single.MinValue
            End If
            Try
                ' On any style change the nesting restarts at the voice level: pitch inside the
                ' voice, rate inside pitch. xn ends on the rate element, where text and pauses go.
                If (st.Speed <> Speed) Or (st.Pitch <> Pitch) Then
                    'reset all XML tags to the upper level
                    xn = xEng
                    xn = xn.AppendChild(xpitch(st.Pitch))
                    xn = xn.AppendChild(xspeed(st.Speed))
                End If
            Catch ex As Exception

            End Try

            Pitch = st.Pitch
            Speed = st.Speed
            WritePauseDelayed()

            ' Line breaks inside the text become spaces, and the text is padded with a space on
            ' each side so adjacent text nodes do not run words together.
            text = text.Replace(vbCr, " ").Replace(vbLf, " ")
            text = " " & text & " "
            xn.AppendChild(x.CreateNode(Xml.XmlNodeType.Text, "", "")).Value = text
        End Sub

        Protected Overrides Sub WritePause(ByVal ms As Integer)
            DelayedPause += ms
        End Sub

        Private Sub WritePauseDelayed()
            ' A zero total writes nothing. xn is never Nothing here, because WriteHeader points it
            ' at the root.
            If DelayedPause = 0 Then Return
            xn.AppendChild(xpause(DelayedPause))
            DelayedPause = 0
        End Sub

        Private Function xpause(ByVal ms As Integer) As Xml.XmlNode
            Dim p As Xml.XmlNode = x.CreateElement("silence")
            p.Attributes.Append(x.CreateAttribute("msec")).Value = ms
            Return p
        End Function

        Private Function xpitch(ByVal p As Single) As Xml.XmlNode
            Dim ppitch As Xml.XmlNode = x.CreateElement("pitch")
            ppitch.Attributes.Append(x.CreateAttribute("absmiddle")).Value = p
            Return ppitch
        End Function

        Private Function xspeed(ByVal s As Single) As Xml.XmlNode
            Dim pspeed As Xml.XmlNode = x.CreateElement("rate")
            pspeed.Attributes.Append(x.CreateAttribute("absspeed")).Value = s
            Return pspeed
        End Function


        Private Function xvoice(ByVal vname As String) As Xml.XmlNode
            Dim xv As Xml.XmlNode = x.CreateElement("voice")
            ' The voice is selected through a required attribute of the form Name=engine.
            xv.Attributes.Append(x.CreateAttribute("required")).Value = "Name=" & vname
            Return xv
        End Function

        Protected Overrides Function Result() As String
            ' Only the children of speak are returned, trimmed, without the speak element itself.
            Return xRoot.InnerXml.Trim
        End Function

        Protected Friend Overrides ReadOnly Property Styles As kbTextToSpeech.SpeechStylePreset
            Get
                Return SettingsContainer.Settings.TTS.StylesSXML
            End Get
        End Property
    End Class
End Namespace
