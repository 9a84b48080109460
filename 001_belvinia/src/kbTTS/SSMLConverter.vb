' Turns a TTSprompt node sequence into text for a speech engine. Convert resets the style stack
' and walks the nodes, and processnode dispatches each one to the WriteText and WritePause hooks
' that each layout implements. Style nodes push and pop the StyleStack, and GetStyle folds that
' stack into the current pitch, speed, pauses and announcements. Announcement strings pass through
' WriteAnnounce, which fills placeholders from the last hyperlink and image. GetLayoutConverter
' picks the layout from settings, and ConvertToPlainText repeats the same walk with a layout that
' writes only text.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace belvinia.kbTTS

Friend MustInherit Class LayoutConverter
    Public Property TagRep As kbTagReplacer
    ''' <summary>
    ''' Matches a number token: value, case letter, then a digit from 0 to 4. For example, "#(-1
    ''' 200,5, Р, 2)" passes "-1 200,5", "Р" and "2" to NumberToString.
    ''' </summary>
    Private numResult As New Text.RegularExpressions.Regex("#\((\-?[\d ]+(?:[\,\.]\d+)?), *([0-6ИРДВТПирдвтп]), *([0-4])\)")

    ''' <summary>
    ''' Without XML layout the ELAN layout is used. With XML layout, API 0 selects LayoutSSML and
    ''' any other value selects LayoutXML. A missing Settings falls back to the shared settings.
    ''' </summary>
    Public Shared Function GetLayoutConverter(Optional Settings As kbSettings = Nothing) As LayoutConverter
        If Settings Is Nothing Then
            Settings = SettingsContainer.Settings
        End If
        If Not Settings.TTS.XMLLayout Then
            Return New LayoutELAN
        End If
        If Settings.TTS.API = 0 Then
            Return New LayoutSSML
        End If
        Return New LayoutXML
    End Function

    ''' <summary>
    ''' Expands an announcement in a fixed order: placeholders, then tag replacement, then number
    ''' tokens. Finally, %n% markers become pauses of n ms, with the text between them written as
    ''' text. So "Link%300%end" writes "Link", a 300 ms pause, then "end".
    ''' </summary>
    Protected Sub WriteAnnounce(s As String)
        If String.IsNullOrEmpty(s) Then
            Return
        End If


        s = s.Replace("%br%", vbCrLf)
        s = s.Replace("%img%", img)

        ' The URL placeholders are replaced only once a hyperlink has been registered; %urln% is
        ' the link index plus one.
        If HyperLinkWriter.LastLink IsNot Nothing Then
            s = s.Replace("%urln%", HyperLinkWriter.LastLink.index + 1)
            s = s.Replace("%url%", HyperLinkWriter.LastLink.href)
            s = s.Replace("%urls%", ShortUrl(HyperLinkWriter.LastLink.href))


        End If

        If TagRep IsNot Nothing Then
            s = TagRep.ReplaceTags(s, False)
        End If

        s = numResult.Replace(s, Function(n As Match)
                                     Return NumberToString(n.Groups(1).Value, n.Groups(2).Value, n.Groups(3).Value)
                                 End Function)

        ForEachRegex(s, "%(\d+)%", Sub(m As Match)
                                       WritePause(m.Groups(1).Value)
                                   End Sub,
                                  Sub(t As String)
                                      WriteText(t)
                                  End Sub, RegexOptions.None)


    End Sub

    Private rgShortUrl As Text.RegularExpressions.Regex = New Text.RegularExpressions.Regex("(?:http|https|ftp|file):/+([^/]+)")
    ''' <summary>
    ''' Returns the part after the scheme up to the next slash, or the input unchanged when no http,
    ''' https, ftp or file scheme matches.
    ''' </summary>
    Private Function ShortUrl(u As String) As String
        Dim m = rgShortUrl.Match(u)
        If m.Success Then
            Return m.Groups(1).Value
        Else
            Return u
        End If
    End Function

    ''' <summary>
    ''' Read from settings once per instance. When False, Foreign style nodes still write their
    ''' pauses and announcements but leave the style stack unchanged.
    ''' </summary>
    Public Property BiLang As Boolean = SettingsContainer.Settings.TTS.BiLang.Enabled
    ''' <summary>
    ''' Count of plain-text characters that precede FromParagraph, computed by Convert.
    ''' </summary>
    Public ReadOnly Property offset As Integer
    Private _poffset As Integer
    Public ReadOnly Property paragraphoffset As Integer
        Get
            Return _poffset
        End Get
    End Property

    Protected Prompt As TTSprompt
    ''' <summary>
    ''' The plain-text layout borrows this layout's style preset, so announcements read the same as
    ''' in the spoken output.
    ''' </summary>
    Public Overridable Function ConvertToPlainText(Prompt As TTSprompt, Optional FromParagraph As Integer = 0) As String
        Dim c As New LayoutConverterPlainText(Me)
        Return c.Convert(Prompt, FromParagraph)
    End Function
    ''' <summary>
    ''' Each call starts clean: the stack holds only Narration, the image index is 0, and the
    ''' offsets are recomputed.
    ''' </summary>
    Public Function Convert(Prompt As TTSprompt, Optional FromParagraph As Integer = 0) As String
        If Prompt Is Nothing Then
            Return ""
        End If
        Me.Prompt = Prompt
        StyleStack.Clear()
        img = 0

        StyleStack.Push(SpeechStyleType.Narration)

        WriteHeader()

        Dim np As Integer = 0
        _offset = 0
        _poffset = FromParagraph
        ' np counts the paragraph nodes seen so far, including the current one, so the paragraph
        ' node that reaches FromParagraph is itself written. Skipped text adds its length and each
        ' skipped paragraph adds 2 for its CRLF. With FromParagraph 2 and nodes "Hi", p, "Yo", p,
        ' the offset becomes 6.
        For Each n In Prompt
            If n.NodeType = TTSprompt.NodeType.p Then np += 1

            If np >= FromParagraph Then
                processnode(n)
            Else
                If n.NodeType = TTSprompt.NodeType.text Then
                    _offset += (CType(n, TTSprompt.NodeText)).Text.Length
                ElseIf n.NodeType = TTSprompt.NodeType.p Then
                    _offset += 2
                End If
            End If


        Next

        WriteFooter()
        Return Result()
    End Function
    ''' <summary>
    ''' Walks the stack from bottom to top. The last absolute style sets speed, pitch, pauses and
    ''' announcements. Every relative style then adds its pitch and speed, wherever it sits: an
    ''' absolute speed of 5 with relatives +2 and +3 gives 10. Styles missing from the preset are
    ''' ignored.
    ''' </summary>
    Protected Function GetStyle() As SpeechStyle
        Dim r As New SpeechStyle(SpeechStyleType.Narration)
        Dim rr As New SpeechStyle(SpeechStyleType.Narration)
        For Each s As SpeechStyleType In StyleStack
            Dim ss As SpeechStyle = Nothing
            If Styles.GetStyle(s, ss) Then
                If ss.IsRelative Then
                    rr.Pitch += ss.Pitch
                    rr.Speed += ss.Speed
                Else
                    r.Speed = ss.Speed
                    r.Pitch = ss.Pitch
                    r.PauseBefore = ss.PauseBefore
                    r.PauseAfter = ss.PauseAfter
                    r.AnnounceBefore = ss.AnnounceBefore
                    r.AnnounceAfter = ss.AnnounceAfter
                End If
            End If
        Next
        r.Pitch += rr.Pitch
        r.Speed += rr.Speed
        Return r
    End Function
    Private Sub processnode(nn As TTSprompt.Node)


        Select Case nn.NodeType
            Case TTSprompt.NodeType.text
                Dim nt = DirectCast(nn, TTSprompt.NodeText)
                WriteText(nt.Text)
            Case TTSprompt.NodeType.style
                Dim ns = DirectCast(nn, TTSprompt.NodeStyle)
                Dim style As SpeechStyle = Nothing
                ' A style absent from the preset only writes a debug line and leaves the stack
                ' untouched.
                If Styles.GetStyle(ns.Style, style) Then
                    If ns.Active Then
                        If BiLang Or Not ns.Style = SpeechStyleType.Foreign Then
                            StyleStack.Push(ns.Style)
                        End If
                        WritePause(style.PauseBefore)
                        WriteAnnounce(style.AnnounceBefore)
                    Else
                        ' Closing mirrors opening in reverse: announcement, pause, then removal.
                        ' This way the closing announcement is still spoken with the style active.
                        WriteAnnounce(style.AnnounceAfter)
                        WritePause(style.PauseAfter)
                        If BiLang Or Not ns.Style = SpeechStyleType.Foreign Then
                            StyleStack.Pop(ns.Style)
                        End If
                    End If
                Else
                    System.Diagnostics.Debug.WriteLine(ns.Style.ToString())
                End If
            Case TTSprompt.NodeType.pause
                Dim np = DirectCast(nn, TTSprompt.NodePause)
                ' A punctuation pause of zero or less writes nothing.
                Dim p = GetPause(np.Style)
                If p > 0 Then
                    WritePause(p)
                End If
            Case TTSprompt.NodeType.p
                WriteText(vbCrLf)
            Case TTSprompt.NodeType.img
                Dim ni = DirectCast(nn, TTSprompt.NodeImage)
                ' Stored for the %img% placeholder in the image announcements that follow.
                img = ni.Index
                Dim stl = Styles.Img
                WritePause(stl.PauseBefore)
                WriteAnnounce(stl.AnnounceBefore)
                WriteAnnounce(stl.AnnounceAfter)
                WritePause(stl.PauseAfter)
            Case TTSprompt.NodeType.customstyle
            Case TTSprompt.NodeType.custompause
                Dim ncp = DirectCast(nn, TTSprompt.NodeCustomPause)
                If ncp.ms <> 0 Then WritePause(ncp.ms)
            Case TTSprompt.NodeType.block
            Case TTSprompt.NodeType.hyperlink
                Dim nh = DirectCast(nn, TTSprompt.NodeHyperlink)
                ' The link is registered before its announcements, so %url%, %urls% and %urln%
                ' refer to this link.
                HyperLinkWriter.AddLink(nh.url, nh.text, nh.index)
                Dim link = Styles.Url
                WritePause(link.PauseBefore)
                WriteAnnounce(link.AnnounceBefore)
                If Not String.IsNullOrWhiteSpace(nh.text) Then
                    WriteText(nh.text)
                End If
                WriteAnnounce(link.AnnounceAfter)
                WritePause(link.PauseAfter)
        End Select
    End Sub

    Private _HyperLinkWriter As kbHyperLinksWriter
    Friend Property HyperLinkWriter As kbHyperLinksWriter
        Get
            ' Created on first use; Convert does not reset it, so the last link carries over
            ' between conversions.
            If _HyperLinkWriter Is Nothing Then
                _HyperLinkWriter = New kbHyperLinksWriter
            End If
            Return _HyperLinkWriter
        End Get
        Set(value As kbHyperLinksWriter)
            _HyperLinkWriter = value
        End Set
    End Property

    ''' <summary>
    ''' Unknown pause kinds fall back to the narration style's PauseAfter.
    ''' </summary>
    Protected Function GetPause(ptype As String) As Integer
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
        End Select
        Return Styles.Narration.PauseAfter
    End Function

    Protected MustOverride Function Result() As String
    Protected Friend MustOverride ReadOnly Property Styles As SpeechStylePreset
    Protected MustOverride Sub WriteText(text As String)
    Protected MustOverride Sub WritePause(ms As Integer)
    Protected Overridable Sub WriteHeader()
    End Sub
    Protected Overridable Sub WriteFooter()
    End Sub

    Protected ReadOnly StyleStack As New StyleStack
    Private img As Integer = 0
End Class
Friend Class StyleStack : Inherits List(Of SpeechStyleType)
    Public Sub Push(s As SpeechStyleType)
        Add(s)
    End Sub
    ''' <summary>
    ''' Searches from the top and removes only the first match, so overlapping styles can close in
    ''' any order; an absent style is ignored.
    ''' </summary>
    Public Sub Pop(s As SpeechStyleType)
        For i = Count - 1 To 0 Step -1
            If Me.Item(i) = s Then
                RemoveAt(i)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' An empty stack reads as Narration.
    ''' </summary>
    Public Function Peek() As SpeechStyleType
        If Count = 0 Then Return SpeechStyleType.Narration
        Return Me.Last
    End Function
End Class


''' <summary>
''' Writes text interleaved with \abspitch{}, \absspeed{} and \pause{Nms} commands.
''' </summary>
Friend Class LayoutELAN : Inherits LayoutConverter
    Public Sub New()

    End Sub

    Private Pitch As Single
    Private Speed As Single
    ''' <summary>
    ''' Pauses are summed here and emitted only before the next non-blank text or in the footer, so
    ''' 200 and 300 ms become one \pause{500ms}.
    ''' </summary>
    Private PauseDelayed As Integer
    Private output As StringBuilder

    Protected Overrides Sub WriteHeader()
        output = New StringBuilder
        PauseDelayed = 0
        Pitch = 0
        Speed = 0

        output.Append(".")
    End Sub

    ''' <summary>
    ''' Pitch and speed commands are written only when the value is non-zero and differs from the
    ''' last one written. Whitespace-only text is appended without flushing pauses or style changes.
    ''' </summary>
    Protected Overrides Sub WriteText(text As String)
        If String.IsNullOrEmpty(text) Then Return

        Dim style = GetStyle()
        If Not String.IsNullOrWhiteSpace(text) Then
            If Not style.Pitch = 0 And Not style.Pitch = Pitch Then
                Pitch = style.Pitch
                output.Append("\abspitch{")
                output.Append(style.Pitch.ToString("0"))
                output.Append("}")
            End If

            If Not style.Speed = 0 And Not style.Speed = Speed Then
                Speed = style.Speed
                output.Append("\absspeed{")
                output.Append(style.Speed.ToString("0"))
                output.Append("}")
            End If
            WritePauseDelayed()
        End If

        output.Append(Clean(text))
    End Sub

    ''' <summary>
    ''' Non-breaking spaces become spaces and space runs collapse. Runs of four or more ? or !
    ''' shrink to three, and repeated angle brackets or their escapes shrink to one. An uppercase
    ''' Cyrillic run of 12 or more letters keeps only its first letter capitalized.
    ''' </summary>
    Private Function Clean(t As String) As String
        If String.IsNullOrEmpty(t) Then Return String.Empty

        t = t.Replace(Chr(160), " "c)
        t = System.Text.RegularExpressions.Regex.Replace(t, " {2,}", " ")
        t = System.Text.RegularExpressions.Regex.Replace(t, "\?{4,}", "???")
        t = System.Text.RegularExpressions.Regex.Replace(t, "!{4,}", "!!!")
        t = System.Text.RegularExpressions.Regex.Replace(t, "<{2,}", "<")
        t = System.Text.RegularExpressions.Regex.Replace(t, ">{2,}", ">")
        t = System.Text.RegularExpressions.Regex.Replace(t, "(&lt;){2,}", "&lt;")
        t = System.Text.RegularExpressions.Regex.Replace(t, "(&gt;){2,}", "&gt;")
        t = System.Text.RegularExpressions.Regex.Replace(t, "([А-ЯЁ])([А-ЯЁ]{11,})", Function(m As Match)
                                                                                          Return m.Groups(1).Value & m.Groups(2).Value.ToLower
                                                                                      End Function)

        ' A lone LF becomes CRLF; an LF at the very start is not matched, because the lookbehind
        ' needs a preceding character.
        t = System.Text.RegularExpressions.Regex.Replace(t, "(?<=[^\r])\n", vbCrLf)

        ' A CR followed by any other character becomes CRLF; a CR at the very end is left as is.
        t = System.Text.RegularExpressions.Regex.Replace(t, "\r([^\n])", vbCrLf & "$1")
        Return t
    End Function

    Protected Overrides Sub WritePause(ms As Integer)
        If ms <= 0 Then Return
        PauseDelayed += ms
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
    Protected Overrides Function Result() As String
        Dim txt = output.ToString
        Return output.ToString
    End Function
    Protected Friend Overrides ReadOnly Property Styles As SpeechStylePreset
        Get
            Return SettingsContainer.Settings.TTS.StylesELAN
        End Get
    End Property

End Class


''' <summary>
''' Collects only text for ConvertToPlainText: pauses are dropped, and the style preset is borrowed
''' from the wrapped layout.
''' </summary>
Friend Class LayoutConverterPlainText : Inherits LayoutConverter
    Private BaseLayout As LayoutConverter

    ''' <summary>
    ''' Overridden so that a plain-text layout converts directly instead of wrapping itself in
    ''' another plain-text layout.
    ''' </summary>
    Public Overrides Function ConvertToPlainText(Prompt As TTSprompt, Optional FromParagraph As Integer = 0) As String
        Return Convert(Prompt, FromParagraph)
    End Function

    Protected Overrides Function Result() As String
        Return output.ToString
    End Function

    Public Sub New(BaseLayout As LayoutConverter)
        Me.BaseLayout = BaseLayout
    End Sub

    Protected Friend Overrides ReadOnly Property Styles As SpeechStylePreset
        Get
            Return BaseLayout.Styles
        End Get
    End Property

    Protected Overrides Sub WritePause(ms As Integer)
        ' Nothing
    End Sub
    Private output As StringBuilder

    Protected Overrides Sub WriteHeader()
        output = New StringBuilder
    End Sub

    Public Property HideTags As Boolean = False
    Public Property HideEmph As Boolean = False
    Protected Overrides Sub WriteText(text As String)
        ' Removes every < and > character, not only complete tags.
        If HideEmph Then
            text = System.Text.RegularExpressions.Regex.Replace(text, "<|>", "")
        End If
        output.Append(text)
    End Sub

End Class

End Namespace
