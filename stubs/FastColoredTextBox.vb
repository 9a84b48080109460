' Stand-in for the outside text editor control library FastColoredTextBoxNS (FastColoredTextBox,
' Range, Place, Style/TextStyle, TextChangedEventArgs, ServiceColors and the enums), which no
' registry serves. Written from BelviNia's callers only: a UserControl over a WinForms RichTextBox
' that keeps the text as lines, paints styles set on ranges as colours and font styles, hides
' lines, numbers lines in a gutter and raises the delayed events after DelayedTextChangedInterval.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace FastColoredTextBoxNS

    ''' <summary>Bit n selects the n-th style added to the control.</summary>
    <Flags>
    Public Enum StyleIndex As UShort
        ''' <summary>
        ''' Only None and All are named in this stub; the library also names each bit, from Style0
        ''' to Style15.
        ''' </summary>
        None = 0
        All = &HFFFFUS
    End Enum

    Public Enum VisibleState As Byte
        Visible = 0
        Hidden = 1
    End Enum

    Public Enum WordWrapMode
        ''' <summary>
        ''' This stub has only this one mode; the library's enum also has modes that wrap at word
        ''' ends or at a preferred width.
        ''' </summary>
        CharWrapControlWidth = 0
    End Enum

    ''' <summary>Colours of the control's service marks; the designers read it from their .resx.</summary>
    <Serializable>
    Public Class ServiceColors
    End Class

    ''' <summary>A position: character iChar of line iLine (both zero-based).</summary>
    Public Structure Place
        Public iChar As Integer
        Public iLine As Integer
        Public Sub New(iChar As Integer, iLine As Integer)
            Me.iChar = iChar
            Me.iLine = iLine
        End Sub
    End Structure

    ''' <summary>
    ''' Has no members in this stub. In the library, Style is what draws its stretch of text,
    ''' through an abstract Draw method that TextStyle overrides.
    ''' </summary>
    Public MustInherit Class Style
    End Class

    Public Class TextStyle
        Inherits Style
        Public Property ForeBrush As Brush
        Public Property BackgroundBrush As Brush
        Public Property FontStyle As FontStyle
        Public Sub New(foreBrush As Brush, backgroundBrush As Brush, fontStyle As FontStyle)
            Me.ForeBrush = foreBrush
            Me.BackgroundBrush = backgroundBrush
            Me.FontStyle = fontStyle
        End Sub
    End Class

    Public Class TextChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property ChangedRange As Range
        Public Sub New(changedRange As Range)
            Me.ChangedRange = changedRange
        End Sub
    End Class

    ''' <summary>A stretch of the text from Start to End. The control's Selection is live: setting
    ''' its Start moves the caret there.</summary>
    Public Class Range
        Private ReadOnly tb As FastColoredTextBox
        Private ReadOnly isSelection As Boolean
        Private _start As Place
        Private _end As Place

        Friend Sub New(tb As FastColoredTextBox, start As Place, [end] As Place, Optional isSelection As Boolean = False)
            Me.tb = tb
            _start = start
            _end = [end]
            Me.isSelection = isSelection
        End Sub

        Public Property Start As Place
            Get
                Return _start
            End Get
            Set(value As Place)
                _start = value
                If isSelection Then
                    _end = value
                    tb.SelectionStart = tb.PlaceToPos(value)
                    tb.SelectionLength = 0
                End If
            End Set
        End Property

        Public ReadOnly Property [End] As Place
            Get
                Return _end
            End Get
        End Property

        Public ReadOnly Property ToLine As Integer
            Get
                Return Math.Max(_start.iLine, _end.iLine)
            End Get
        End Property

        Friend ReadOnly Property FromPos As Integer
            Get
                Return Math.Min(tb.PlaceToPos(_start), tb.PlaceToPos(_end))
            End Get
        End Property

        Friend ReadOnly Property ToPos As Integer
            Get
                Return Math.Max(tb.PlaceToPos(_start), tb.PlaceToPos(_end))
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Return tb.Text.Substring(FromPos, ToPos - FromPos)
            End Get
        End Property

        Public Sub SetStyle(styles As StyleIndex)
            tb.ChangeStyle(FromPos, ToPos, CUShort(styles), True)
        End Sub

        ''' <summary>Gives the style to every match of the pattern inside the range.</summary>
        Public Sub SetStyle(style As Style, regex As Regex)
            Dim mask = tb.StyleMask(style)
            Dim from = FromPos
            For Each m As Match In regex.Matches(Text)
                If m.Length > 0 Then tb.ChangeStyle(from + m.Index, from + m.Index + m.Length, mask, True)
            Next
        End Sub

        Public Sub ClearStyle(style As Style)
            tb.ChangeStyle(FromPos, ToPos, tb.StyleMask(style), False)
        End Sub
    End Class

    ''' <summary>
    ''' The editor. The text lives here as a string with LF line ends; the rich text box shows the
    ''' lines that are not hidden. Positions (SelectionStart, GetRange) count characters of Text.
    ''' </summary>
    Public Class FastColoredTextBox
        Inherits UserControl
        Implements ISupportInitialize

        Private WithEvents rtb As New RichTextBox
        Private WithEvents gutter As New Panel
        Private WithEvents delayTimer As New Timer
        Private WithEvents selectionTimer As New Timer
        Private WithEvents visibleTimer As New Timer

        Private _text As String = ""
        Private starts As New List(Of Integer) From {0}      ' start of each line in _text
        Private masks As New List(Of UShort)                 ' style bits of each character
        Private hidden As List(Of Boolean)                   ' per line, Nothing while none is hidden
        Private dispLines As List(Of Integer)                ' shown line -> line, Nothing while none is hidden
        Private dispStarts As List(Of Integer)               ' start of each shown line in the box
        Private dispText As String = ""                      ' what the box holds
        Private styles As New List(Of Style)
        Private updating As Boolean                          ' the box is being changed from here
        Private updateCount As Integer
        Private needRebuild As Boolean
        Private lastVisibleStart As Integer = -1
        Private delayedRange As Range

        Public Shadows Event TextChanged(sender As Object, e As TextChangedEventArgs)
        Public Event TextChangedDelayed(sender As Object, e As TextChangedEventArgs)
        Public Event SelectionChangedDelayed(sender As Object, e As EventArgs)
        Public Event VisibleRangeChangedDelayed(sender As Object, e As EventArgs)
        Public Event KeyPressing(sender As Object, e As KeyPressEventArgs)

        Public Sub New()
            Recount()
            rtb.Dock = DockStyle.Fill
            rtb.BorderStyle = Windows.Forms.BorderStyle.None
            rtb.HideSelection = False
            rtb.DetectUrls = False
            rtb.WordWrap = False
            gutter.Dock = DockStyle.Left
            gutter.Width = 0
            Controls.Add(rtb)
            Controls.Add(gutter)
            ShowLineNumbers = True
            DelayedTextChangedInterval = 100
            ToolTip = New ToolTip
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region "Designer properties"
        ''' <summary>
        ''' These designer properties are only stored in this stub and change nothing in the box. In
        ''' the library they take effect: Zoom scales the font, AutoIndent indents new lines and
        ''' CurrentLineColor marks the caret's line.
        ''' </summary>
        Public Property AllowMacroRecording As Boolean
        Public Property AutoCompleteBracketsList As Char()
        Public Property AutoIndent As Boolean
        Public Property AutoIndentExistingLines As Boolean
        Public Property BackBrush As Brush
        Public Property CharHeight As Integer
        Public Property CharWidth As Integer
        Public Property CurrentLineColor As Color
        Public Property DisabledColor As Color
        Public Property HighlightFoldingIndicator As Boolean
        Public Property IsReplaceMode As Boolean
        Public Property LeftBracket As Char
        Public Property LeftBracket2 As Char
        Public Property RightBracket As Char
        Public Property RightBracket2 As Char
        Public Property Paddings As Padding
        Public Property SelectionColor As Color
        Public Property ServiceColors As ServiceColors
        Public Property ServiceLinesColor As Color
        Public Property WordWrapMode As WordWrapMode
        Public Property Zoom As Integer = 100
        Public Property AcceptsReturn As Boolean = True
        Public ReadOnly Property ToolTip As ToolTip

        Public Property AcceptsTab As Boolean
            Get
                Return rtb.AcceptsTab
            End Get
            Set(value As Boolean)
                rtb.AcceptsTab = value
            End Set
        End Property

        Public Property Multiline As Boolean
            Get
                Return rtb.Multiline
            End Get
            Set(value As Boolean)
                rtb.Multiline = value
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return rtb.ReadOnly
            End Get
            Set(value As Boolean)
                rtb.ReadOnly = value
            End Set
        End Property

        Public Property WordWrap As Boolean
            Get
                Return rtb.WordWrap
            End Get
            Set(value As Boolean)
                rtb.WordWrap = value
            End Set
        End Property

        Public Property ShowScrollBars As Boolean
            Get
                Return rtb.ScrollBars <> RichTextBoxScrollBars.None
            End Get
            Set(value As Boolean)
                rtb.ScrollBars = If(value, RichTextBoxScrollBars.Both, RichTextBoxScrollBars.None)
            End Set
        End Property

        Private _showLineNumbers As Boolean
        Public Property ShowLineNumbers As Boolean
            Get
                Return _showLineNumbers
            End Get
            Set(value As Boolean)
                _showLineNumbers = value
                UpdateGutter()
            End Set
        End Property

        Private _lineNumberStartValue As UInteger = 1
        Public Property LineNumberStartValue As UInteger
            Get
                Return _lineNumberStartValue
            End Get
            Set(value As UInteger)
                _lineNumberStartValue = value
                UpdateGutter()
            End Set
        End Property

        Public Property DelayedTextChangedInterval As Integer
            Get
                Return delayTimer.Interval
            End Get
            Set(value As Integer)
                delayTimer.Interval = Math.Max(1, value)
                selectionTimer.Interval = delayTimer.Interval
                visibleTimer.Interval = delayTimer.Interval
            End Set
        End Property
#End Region

#Region "Text and lines"
        <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                value = Normalize(value)
                _text = value
                masks = New List(Of UShort)(New UShort(value.Length - 1) {})
                hidden = Nothing
                ShowText()
                OnTextEdited(Range)
            End Set
        End Property

        Private linesCache As IList(Of String)
        Public ReadOnly Property Lines As IList(Of String)
            Get
                If linesCache Is Nothing Then
                    Dim l As New List(Of String)(starts.Count)
                    For i = 0 To starts.Count - 1
                        l.Add(GetLineText(i))
                    Next
                    linesCache = l.AsReadOnly()
                End If
                Return linesCache
            End Get
        End Property

        Public ReadOnly Property LinesCount As Integer
            Get
                Return starts.Count
            End Get
        End Property

        Public Function GetLineText(iLine As Integer) As String
            Return _text.Substring(starts(iLine), LineLength(iLine))
        End Function

        ''' <summary>Height in pixels of the shown text, wrapped lines included.</summary>
        Public ReadOnly Property TextHeight As Integer
            Get
                If rtb.TextLength = 0 Then Return rtb.Font.Height
                Return rtb.GetPositionFromCharIndex(rtb.TextLength - 1).Y - rtb.GetPositionFromCharIndex(0).Y + rtb.Font.Height
            End Get
        End Property

        Public Sub Clear()
            Text = ""
        End Sub

        Public Sub ClearUndo()
            rtb.ClearUndo()
        End Sub

        Public Sub BeginUpdate()
            updateCount += 1
        End Sub

        Public Sub EndUpdate()
            updateCount = Math.Max(0, updateCount - 1)
            If updateCount = 0 AndAlso needRebuild Then ShowText()
        End Sub

        ''' <summary>Inserts at the caret, replacing the selection.</summary>
        Public Sub InsertText(text As String, jumpToCaret As Boolean)
            SelectedText = text
            If jumpToCaret Then rtb.ScrollToCaret()
        End Sub

        ''' <summary>Removes whole lines, hidden marks and styles of the others staying.</summary>
        Public Sub RemoveLines(iLines As List(Of Integer))
            Dim drop As New HashSet(Of Integer)(iLines)
            Dim sb As New System.Text.StringBuilder, newMasks As New List(Of UShort), newHidden As New List(Of Boolean)
            For i = 0 To starts.Count - 1
                If drop.Contains(i) Then Continue For
                If newHidden.Count > 0 Then sb.Append(vbLf) : newMasks.Add(0)
                sb.Append(GetLineText(i))
                newMasks.AddRange(masks.GetRange(starts(i), LineLength(i)))
                newHidden.Add(hidden IsNot Nothing AndAlso hidden(i))
            Next
            If newHidden.Count = 0 Then newHidden.Add(False)
            Dim caretLine = Math.Min(If(drop.Count > 0, drop.Min(), 0), newHidden.Count - 1)
            _text = sb.ToString()
            masks = newMasks
            If hidden IsNot Nothing Then hidden = newHidden
            ShowText()
            SelectionStart = starts(Math.Max(0, caretLine))
            rtb.ScrollToCaret()
            OnTextEdited(Range)
        End Sub

        Public Function GetVisibleState(iLine As Integer) As VisibleState
            If hidden IsNot Nothing AndAlso hidden(iLine) Then Return VisibleState.Hidden
            Return VisibleState.Visible
        End Function

        Public Sub SetVisibleState(iLine As Integer, state As VisibleState)
            If hidden Is Nothing Then
                If state = VisibleState.Visible Then Return
                hidden = New List(Of Boolean)(New Boolean(starts.Count - 1) {})
            End If
            If hidden(iLine) = (state = VisibleState.Hidden) Then Return
            hidden(iLine) = (state = VisibleState.Hidden)
            If updateCount > 0 Then needRebuild = True Else ShowText()
        End Sub
#End Region

#Region "Selection"
        Public Property SelectionStart As Integer
            Get
                Return BoxToPos(rtb.SelectionStart)
            End Get
            Set(value As Integer)
                rtb.Select(PosToBox(Math.Max(0, Math.Min(value, _text.Length))), 0)
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return BoxToPos(rtb.SelectionStart + rtb.SelectionLength) - SelectionStart
            End Get
            Set(value As Integer)
                Dim s = SelectionStart
                Dim e = Math.Max(s, Math.Min(s + value, _text.Length))
                rtb.Select(rtb.SelectionStart, PosToBox(e) - rtb.SelectionStart)
            End Set
        End Property

        Public Property SelectedText As String
            Get
                Return _text.Substring(SelectionStart, SelectionLength)
            End Get
            Set(value As String)
                rtb.SelectedText = Normalize(value)
            End Set
        End Property

        Public Sub ClearSelected()
            SelectedText = ""
        End Sub

        Public Property Selection As Range
            Get
                Dim s = SelectionStart
                Return New Range(Me, PosToPlace(s), PosToPlace(s + SelectionLength), True)
            End Get
            Set(value As Range)
                Dim a = PosToBox(value.FromPos)
                rtb.Select(a, PosToBox(value.ToPos) - a)
            End Set
        End Property

        ''' <summary>The whole text.</summary>
        Public ReadOnly Property Range As Range
            Get
                Return New Range(Me, New Place(0, 0), PosToPlace(_text.Length))
            End Get
        End Property

        Public Function GetRange(fromPos As Integer, toPos As Integer) As Range
            Return New Range(Me, PosToPlace(Math.Max(0, Math.Min(fromPos, _text.Length))), PosToPlace(Math.Max(0, Math.Min(toPos, _text.Length))))
        End Function

        ''' <summary>The whole lines shown in the box's client area.</summary>
        Public ReadOnly Property VisibleRange As Range
            Get
                Dim a = PosToPlace(BoxToPos(rtb.GetCharIndexFromPosition(New Point(1, 1))))
                Dim b = PosToPlace(BoxToPos(rtb.GetCharIndexFromPosition(New Point(rtb.ClientSize.Width - 1, rtb.ClientSize.Height - 1))))
                Return New Range(Me, New Place(0, a.iLine), New Place(LineLength(b.iLine), b.iLine))
            End Get
        End Property

        Public Sub DoSelectionVisible()
            rtb.ScrollToCaret()
        End Sub

        ''' <summary>Scrolls the range's start into view, unhiding its line; the caret goes there.</summary>
        Public Sub DoRangeVisible(range As Range, tryToCentre As Boolean)
            If GetVisibleState(range.Start.iLine) = VisibleState.Hidden Then SetVisibleState(range.Start.iLine, VisibleState.Visible)
            updating = True
            Dim target = PosToBox(range.FromPos)
            If tryToCentre Then
                ' Past the start by half a screen first, so the start ends up near the middle.
                Dim below = rtb.GetCharIndexFromPosition(New Point(1, rtb.GetPositionFromCharIndex(target).Y + rtb.ClientSize.Height \ 2))
                rtb.Select(Math.Max(target, below), 0)
                rtb.ScrollToCaret()
            End If
            rtb.Select(target, 0)
            rtb.ScrollToCaret()
            updating = False
        End Sub
#End Region

#Region "Styles"
        ''' <summary>Adds a style and returns its index: StyleIndex bit 1 &lt;&lt; index selects it.</summary>
        Public Function AddStyle(style As Style) As Integer
            If styles.Count >= 16 Then Throw New InvalidOperationException("At most 16 styles.")
            styles.Add(style)
            Return styles.Count - 1
        End Function

        Friend Function StyleMask(style As Style) As UShort
            Dim i = styles.IndexOf(style)
            If i < 0 Then i = AddStyle(style)
            Return CUShort(1 << i)
        End Function

        Public Sub ClearStyle(styles As StyleIndex)
            ChangeStyle(0, _text.Length, CUShort(styles), False)
        End Sub

        Friend Sub ChangeStyle(fromPos As Integer, toPos As Integer, mask As UShort, add As Boolean)
            Dim changedFrom = -1, changedTo = -1
            For i = fromPos To toPos - 1
                Dim m = If(add, masks(i) Or mask, masks(i) And Not mask)
                If m = masks(i) Then Continue For
                masks(i) = CUShort(m)
                If changedFrom < 0 Then changedFrom = i
                changedTo = i + 1
            Next
            If changedFrom >= 0 Then PaintStyles(changedFrom, changedTo)
        End Sub

        ''' <summary>Gives the box's characters from..to the colours and font of their styles: the
        ''' last style with a brush gives the colour, font styles add up.</summary>
        Private Sub PaintStyles(fromPos As Integer, toPos As Integer)
            If toPos <= fromPos Then Return
            Dim s = rtb.SelectionStart, l = rtb.SelectionLength
            Dim top = rtb.GetCharIndexFromPosition(New Point(1, 1))
            Dim bottom = rtb.GetCharIndexFromPosition(New Point(rtb.ClientSize.Width - 1, rtb.ClientSize.Height - 1))
            updating = True
            Dim i = fromPos
            While i < toPos
                Dim j = i + 1
                While j < toPos AndAlso masks(j) = masks(i) : j += 1 : End While
                Dim fore = ForeColor, back = rtb.BackColor, fs = Font.Style
                For k = 0 To styles.Count - 1
                    Dim ts = TryCast(styles(k), TextStyle)
                    If ts Is Nothing OrElse (masks(i) And (1 << k)) = 0 Then Continue For
                    If ts.ForeBrush IsNot Nothing Then fore = BrushColor(ts.ForeBrush)
                    If ts.BackgroundBrush IsNot Nothing Then back = BrushColor(ts.BackgroundBrush)
                    fs = fs Or ts.FontStyle
                Next
                ' Hidden characters are not in the box; paint each shown piece.
                Dim a = PosToBox(i), b = PosToBox(j)
                If b > a Then
                    rtb.Select(a, b - a)
                    rtb.SelectionColor = fore
                    rtb.SelectionBackColor = back
                    If rtb.SelectionFont Is Nothing OrElse rtb.SelectionFont.Style <> fs Then rtb.SelectionFont = New Font(Font, fs)
                End If
                i = j
            End While
            ' Selecting scrolls the box to the selection, so painting must end in the shown part:
            ' the selection comes back if it was shown, else the caret goes to the top shown line.
            If s >= top AndAlso s <= bottom Then
                rtb.Select(s, l)
            Else
                rtb.Select(rtb.TextLength, 0)
                rtb.Select(top, 0)
            End If
            updating = False
        End Sub

        Private Shared Function BrushColor(b As Brush) As Color
            Dim sb = TryCast(b, SolidBrush)
            If sb IsNot Nothing Then Return sb.Color
            Using p As New Pen(b)
                Return p.Color
            End Using
        End Function
#End Region

#Region "Clipboard"
        Public Sub Copy()
            rtb.Copy()
        End Sub

        Public Sub Cut()
            rtb.Cut()
        End Sub

        Public Sub Paste()
            rtb.Paste()
        End Sub
#End Region

#Region "Positions"
        Private Function LineLength(iLine As Integer) As Integer
            If iLine + 1 < starts.Count Then Return starts(iLine + 1) - 1 - starts(iLine)
            Return _text.Length - starts(iLine)
        End Function

        Friend Function PlaceToPos(p As Place) As Integer
            Dim line = Math.Max(0, Math.Min(p.iLine, starts.Count - 1))
            Return starts(line) + Math.Max(0, Math.Min(p.iChar, LineLength(line)))
        End Function

        Friend Function PosToPlace(pos As Integer) As Place
            Dim line = FindLine(starts, pos)
            Return New Place(pos - starts(line), line)
        End Function

        Private Shared Function FindLine(lineStarts As List(Of Integer), pos As Integer) As Integer
            Dim i = lineStarts.BinarySearch(pos)
            If i < 0 Then i = (Not i) - 1
            Return Math.Max(0, i)
        End Function

        ''' <summary>Position in the text to position in the box; a hidden line gives the start of the
        ''' next shown line.</summary>
        Private Function PosToBox(pos As Integer) As Integer
            If dispLines Is Nothing Then Return pos
            Dim p = PosToPlace(pos)
            Dim k = dispLines.BinarySearch(p.iLine)
            If k >= 0 Then Return dispStarts(k) + p.iChar
            k = Not k
            If k < dispLines.Count Then Return dispStarts(k)
            Return dispText.Length
        End Function

        Private Function BoxToPos(boxPos As Integer) As Integer
            If dispLines Is Nothing OrElse dispLines.Count = 0 Then Return Math.Min(boxPos, _text.Length)
            Dim k = FindLine(dispStarts, boxPos)
            Return starts(dispLines(k)) + Math.Min(boxPos - dispStarts(k), LineLength(dispLines(k)))
        End Function

        Private Shared Function Normalize(s As String) As String
            If s Is Nothing Then Return ""
            Return s.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        End Function

        ''' <summary>Recomputes the line starts and which lines the box shows.</summary>
        Private Sub Recount()
            linesCache = Nothing
            starts = New List(Of Integer) From {0}
            Dim i = _text.IndexOf(vbLf)
            While i >= 0
                starts.Add(i + 1)
                i = _text.IndexOf(vbLf, i + 1)
            End While
            If hidden IsNot Nothing AndAlso Not hidden.Contains(True) Then hidden = Nothing
            If hidden Is Nothing Then
                dispLines = Nothing
                dispStarts = starts
                Return
            End If
            dispLines = New List(Of Integer)
            dispStarts = New List(Of Integer)
            Dim pos = 0
            For l = 0 To starts.Count - 1
                If hidden(l) Then Continue For
                dispLines.Add(l)
                dispStarts.Add(pos)
                pos += LineLength(l) + 1
            Next
        End Sub

        ''' <summary>Puts the shown lines into the box and paints their styles.</summary>
        Private Sub ShowText()
            needRebuild = False
            Recount()
            Dim shown As String = _text
            If dispLines IsNot Nothing Then shown = String.Join(vbLf, dispLines.Select(Function(l) GetLineText(l)))
            updating = True
            If rtb.Text <> shown Then
                rtb.Text = shown
            Else
                rtb.SelectAll()
                rtb.SelectionColor = ForeColor
                rtb.SelectionBackColor = rtb.BackColor
                rtb.SelectionFont = Font
                rtb.Select(0, 0)
            End If
            dispText = shown
            updating = False
            If masks.Any(Function(m) m <> 0) Then PaintStyles(0, _text.Length)
            UpdateGutter()
            RestartVisibleTimer()
        End Sub

        ''' <summary>Replaces _text from..to by s, keeping styles and hidden marks around it.</summary>
        Private Sub Replace(fromPos As Integer, toPos As Integer, s As String)
            Dim pa = PosToPlace(fromPos), pb = PosToPlace(toPos)
            _text = _text.Remove(fromPos, toPos - fromPos).Insert(fromPos, s)
            masks.RemoveRange(fromPos, toPos - fromPos)
            masks.InsertRange(fromPos, New UShort(s.Length - 1) {})
            If hidden IsNot Nothing Then
                Dim wasHidden = hidden(pa.iLine)
                hidden.RemoveRange(pa.iLine, pb.iLine - pa.iLine + 1)
                hidden.InsertRange(pa.iLine, Enumerable.Repeat(wasHidden, s.Count(Function(c) c = vbLf(0)) + 1))
            End If
            Recount()
        End Sub
#End Region

#Region "Box events"
        ''' <summary>Takes an edit made in the box into the text.</summary>
        Private Sub rtb_TextChanged(sender As Object, e As EventArgs) Handles rtb.TextChanged
            If updating Then Return
            Dim nd = rtb.Text
            If nd = dispText Then Return
            Dim p = 0, mx = Math.Min(nd.Length, dispText.Length)
            While p < mx AndAlso nd(p) = dispText(p) : p += 1 : End While
            Dim sfx = 0
            While sfx < mx - p AndAlso nd(nd.Length - 1 - sfx) = dispText(dispText.Length - 1 - sfx) : sfx += 1 : End While
            Dim ins = nd.Substring(p, nd.Length - sfx - p)
            Dim a = BoxToPos(p), b = BoxToPos(dispText.Length - sfx)
            If ins.Contains(vbCr) Then
                ' Pasted CR LF: the box gets LF only, like the text.
                Dim caret = rtb.SelectionStart - ins.Length
                updating = True
                rtb.Select(p, ins.Length)
                ins = Normalize(ins)
                rtb.SelectedText = ins
                rtb.Select(caret + ins.Length, 0)
                updating = False
                nd = rtb.Text
            End If
            Replace(a, b, ins)
            dispText = nd
            ' A character typed next to a styled one takes its look in the box; show it plain.
            If styles.Count > 0 Then PaintStyles(a, a + ins.Length)
            ' Mono's box may leave lines below a new line break unpainted.
            If ins.Contains(vbLf) OrElse b - a > ins.Length Then rtb.Invalidate()
            UpdateGutter()
            OnTextEdited(New Range(Me, PosToPlace(a), PosToPlace(a + ins.Length)))
        End Sub

        Private Sub OnTextEdited(changed As Range)
            RaiseEvent TextChanged(Me, New TextChangedEventArgs(changed))
            delayedRange = changed
            delayTimer.Stop()
            delayTimer.Start()
            RestartVisibleTimer()
        End Sub

        Private Sub delayTimer_Tick(sender As Object, e As EventArgs) Handles delayTimer.Tick
            delayTimer.Stop()
            RaiseEvent TextChangedDelayed(Me, New TextChangedEventArgs(If(delayedRange, Range)))
        End Sub

        Private Sub rtb_SelectionChanged(sender As Object, e As EventArgs) Handles rtb.SelectionChanged
            ' A selection may scroll the box without a VScroll event.
            gutter.Invalidate()
            If updating Then Return
            selectionTimer.Stop()
            selectionTimer.Start()
        End Sub

        Private Sub selectionTimer_Tick(sender As Object, e As EventArgs) Handles selectionTimer.Tick
            selectionTimer.Stop()
            RaiseEvent SelectionChangedDelayed(Me, EventArgs.Empty)
        End Sub

        Private Sub RestartVisibleTimer()
            lastVisibleStart = -1
            visibleTimer.Stop()
            visibleTimer.Start()
        End Sub

        Private Sub rtb_Scrolled(sender As Object, e As EventArgs) Handles rtb.VScroll, rtb.Resize, rtb.MouseWheel, rtb.KeyUp
            gutter.Invalidate()
            If updating Then Return
            visibleTimer.Stop()
            visibleTimer.Start()
        End Sub

        Private Sub visibleTimer_Tick(sender As Object, e As EventArgs) Handles visibleTimer.Tick
            visibleTimer.Stop()
            Dim first = rtb.GetCharIndexFromPosition(New Point(1, 1))
            If first = lastVisibleStart Then Return
            lastVisibleStart = first
            RaiseEvent VisibleRangeChangedDelayed(Me, EventArgs.Empty)
        End Sub

        Private Sub rtb_KeyDown(sender As Object, e As KeyEventArgs) Handles rtb.KeyDown
            OnKeyDown(e)
            If Not e.Handled AndAlso Not AcceptsReturn AndAlso e.KeyCode = Keys.Enter Then e.SuppressKeyPress = True
        End Sub

        Private Sub rtb_KeyPress(sender As Object, e As KeyPressEventArgs) Handles rtb.KeyPress
            RaiseEvent KeyPressing(Me, e)
            If Not e.Handled Then OnKeyPress(e)
        End Sub

        Private Sub rtb_KeyUpForward(sender As Object, e As KeyEventArgs) Handles rtb.KeyUp
            OnKeyUp(e)
        End Sub

        Private Sub rtb_MouseDown(sender As Object, e As MouseEventArgs) Handles rtb.MouseDown
            OnMouseDown(e)
        End Sub

        Private Sub rtb_MouseUp(sender As Object, e As MouseEventArgs) Handles rtb.MouseUp
            OnMouseUp(e)
        End Sub

        Private Sub rtb_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles rtb.MouseDoubleClick
            OnMouseDoubleClick(e)
        End Sub

        Public Shadows ReadOnly Property Focused As Boolean
            Get
                Return rtb.Focused OrElse MyBase.Focused
            End Get
        End Property

        Public Shadows Function Focus() As Boolean
            Return rtb.Focus()
        End Function

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            rtb.Font = Font
            ShowText()
        End Sub

        Protected Overrides Sub OnForeColorChanged(e As EventArgs)
            MyBase.OnForeColorChanged(e)
            rtb.ForeColor = ForeColor
            ShowText()
        End Sub

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            rtb.BackColor = BackColor
            ShowText()
        End Sub
#End Region

#Region "Line numbers"
        Private Sub UpdateGutter()
            If Not _showLineNumbers Then
                gutter.Width = 0
                Return
            End If
            Dim digits = CStr(CLng(_lineNumberStartValue) + starts.Count).Length
            gutter.Width = TextRenderer.MeasureText(New String("0"c, digits + 1), Font).Width
            gutter.Invalidate()
        End Sub

        Private Sub gutter_Paint(sender As Object, e As PaintEventArgs) Handles gutter.Paint
            Dim count = If(dispLines Is Nothing, starts.Count, dispLines.Count)
            If count = 0 OrElse rtb.TextLength = 0 AndAlso count > 1 Then Return
            Dim first = FindLine(dispStarts, rtb.GetCharIndexFromPosition(New Point(1, 1)))
            For k = first To count - 1
                Dim y = rtb.GetPositionFromCharIndex(Math.Min(dispStarts(k), Math.Max(0, rtb.TextLength - 1))).Y
                If k > 0 AndAlso dispStarts(k) >= rtb.TextLength Then y += Font.Height
                If y > rtb.ClientSize.Height Then Exit For
                Dim n = CLng(_lineNumberStartValue) + If(dispLines Is Nothing, k, dispLines(k))
                TextRenderer.DrawText(e.Graphics, CStr(n), Font, New Rectangle(0, y, gutter.Width - 2, Font.Height), Color.Gray, TextFormatFlags.Right)
            Next
        End Sub
#End Region

    End Class

End Namespace
