' A single-line RichTextBox for editing regular expressions. It colors regex tokens, compiles the
' text, and reports the result through RegexChecked. The first text change runs HL and Check at
' once and starts a 500 ms one-shot timer. Changes made while that timer runs only restart it and
' set NeedUpd, so highlighting runs again once typing pauses. HL sets Updating so that its own
' selection and format changes do not re-enter OnTextChanged. BeginUpdate and EndUpdate turn
' redrawing off and on around it. Ctrl shortcuts insert common regex tokens at the caret.
Imports System.ComponentModel, System.Text.RegularExpressions, System.Timers

Namespace belvinia
Public Class RegexInputBox : Inherits RichTextBox
#Region "Disable Update"
    ''' <summary>
    ''' Sent with wParam 0 to stop redrawing and with 1 to resume.
    ''' </summary>
    Private Const WM_SETREDRAW As Int32 = &HB
    Private Disable As Boolean = False
    Private NeedUpd As Boolean = False
    Private hltimer As Timers.Timer

    Protected Overrides Sub OnHandleDestroyed(e As System.EventArgs)
        ' Set while there is no handle, so the update calls send nothing and a pending timer tick
        ' does nothing.
        Disable = True
        MyBase.OnHandleDestroyed(e)
    End Sub
    Protected Overrides Sub OnHandleCreated(e As System.EventArgs)
        Disable = False
        MyBase.OnHandleCreated(e)
    End Sub
    Sub BeginUpdate()
        If Disable Then Return
        Pinvoke.SendMessage(Me.Handle, WM_SETREDRAW, New IntPtr(0), IntPtr.Zero)
    End Sub
    Sub EndUpdate()
        If Disable Then Return
        Pinvoke.SendMessage(Me.Handle, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
        MyBase.Invalidate()
    End Sub
#End Region

#Region "Syntax Highlighting"
    Protected Overrides Sub OnTextChanged(e As System.EventArgs)
        ' During HL, and while the handle is gone, the base is not called either, so TextChanged
        ' subscribers are not notified for these changes.
        If Updating Or Disable Then Return
        MyBase.OnTextChanged(e)
        NeedUpd = True
        ' A change while the timer runs only pushes the deadline back 500 ms. NeedUpd makes the
        ' tick do the work.
        If hltimer.Enabled Then
            hltimer.Stop()
            hltimer.Start()
        Else
            HL()
            Check()
            NeedUpd = False
            hltimer.Stop()
            hltimer.Start()
        End If
    End Sub

    Private Sub hltimer_Tick(sender As Object, e As Timers.ElapsedEventArgs)
        hltimer.Stop()
        If Disable Then Return
        If NeedUpd Then
            HL()
            Check()
        End If
        NeedUpd = False
    End Sub

    Protected Overrides Sub OnKeyDown(e As System.Windows.Forms.KeyEventArgs)
        ' Marked handled up front; only the final Else hands the key back to the base.
        e.Handled = True
        e.SuppressKeyPress = True
        If e.KeyData = (Keys.Control Or Keys.OemPipe) Then 'set or
            SelectedText = "|"
        ElseIf e.KeyData = (Keys.Control Or Keys.I) Then 'set Ignorecase
            SelectedText = "(?i)"
        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.I) Then 'reset ignorecase
            SelectedText = "(?-i)"
        ElseIf e.KeyData = (Keys.Control Or Keys.D6) Then 'Zero width assertions
            SelectedText = "^"
        ElseIf e.KeyData = (Keys.Control Or Keys.D4) Then 'Zero width assertions
            SelectedText = "$"
        ElseIf e.KeyData = (Keys.Control Or Keys.D7) Then
            SelectedText = "&"
        ElseIf e.KeyData = (Keys.Control Or Keys.B) Then
            SelectedText = "\b"
        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.B) Then
            SelectedText = "\B"
        ElseIf e.KeyData = (Keys.Control Or Keys.OemOpenBrackets) Then 'set brackets
            ' Inserts the pair and moves the caret back one position, so it ends up between the
            ' brackets.
            SelectedText = "[]"
            SelectionStart -= 1
        ElseIf e.KeyData = (Keys.Control Or Keys.OemCloseBrackets) Then 'end brackets
            SelectedText = "]"
        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.OemOpenBrackets) Then 'set charbrackets
            SelectedText = "{}"
            SelectionStart -= 1
        ElseIf e.KeyData = (Keys.Control Or Keys.Shift Or Keys.OemCloseBrackets) Then 'end charbrackets
            SelectedText = "}"
        ElseIf e.KeyData = (Keys.Shift Or Keys.D9) Then 'set groups
            SelectedText = "()"
            SelectionStart -= 1
        ElseIf e.KeyData = (Keys.Control Or Keys.Oemcomma) Then 'set lookbehind group
            SelectedText = "<"
        ElseIf e.KeyData = (Keys.Control Or Keys.OemPeriod) Then 'end lookbehind /group
            SelectedText = ">"
        Else
            e.Handled = False
            e.SuppressKeyPress = False
            MyBase.OnKeyDown(e)
        End If
    End Sub

    Sub New()
        DetectUrls = False
        Multiline = False
        ScrollBars = RichTextBoxScrollBars.None
        ' SynchronizingObject raises Elapsed on the control's UI thread. AutoReset False makes
        ' each Start fire once.
        hltimer = New Timers.Timer With {.SynchronizingObject = Me, .Interval = 500, .Enabled = False, .AutoReset = False}
        AddHandler hltimer.Elapsed, AddressOf hltimer_Tick
        Createrules()
    End Sub

    Protected Overrides Sub OnSizeChanged(e As System.EventArgs)
        MyBase.OnSizeChanged(e)
    End Sub

    Private Structure rElement
        Public Pattern As String
        Public Color As Color
        Public Font As Font
    End Structure
    Private hlRules As New List(Of rElement)
    ''' <summary>
    ''' One font for the lookaround marks, built like the rule fonts. It is never disposed, because
    ''' Mono's RichTextBox keeps the Font it is given and draws with it later.
    ''' </summary>
    Private boldFont As New Font(MyBase.Font, FontStyle.Bold)
    Private Sub addrule(ByVal Pattern As String, ByVal Color As Color, ByVal FontStyle As FontStyle)
        ' The rule font is built from the control's font at construction time.
        hlRules.Add(New rElement With {.Pattern = Pattern, .Color = Color, .Font = New Font(MyBase.Font, FontStyle)})
    End Sub
    Sub Createrules()
        ' Each pattern requires the start of the text or a character other than a backslash before
        ' the token, so an escaped token such as "\(" is not colored.
        addrule("(?<=^|[^\\])\\b", Color.Gray, FontStyle.Regular)
        addrule("(?<=^|[^\\])[\(\)\{\}\[\]]", Color.DarkBlue, FontStyle.Bold)
        addrule("(?<=^|[^\\])\(\?\-?i\)", Color.Green, FontStyle.Bold)
        addrule("(?<=^|[^\\])\|", Color.Magenta, FontStyle.Bold)
    End Sub

    Dim Updating As Boolean = False
    Friend Sub HL()
        Updating = True
        BeginUpdate()
        ' Each "\\" becomes two spaces. This keeps every index aligned with Text and stops an
        ' escaped backslash from hiding the next token. For example, in "\\(" the "(" is still
        ' colored as a group.
        Dim escapedText As String = MyBase.Text.Replace("\\", "  ")
        Dim caret As Integer = MyBase.SelectionStart
        Dim len As Integer = MyBase.SelectionLength

        ' The whole text is reset to the base font and color before the rules are applied again.
        MyBase.SelectAll()

        MyBase.SelectionFont = MyBase.Font
        MyBase.SelectionColor = MyBase.ForeColor

        ' Rules run in order, so a later rule overrides an earlier one. The "(" of "(?i)" is first
        ' made dark blue, then green.
        For Each rule As rElement In hlRules
            For Each reg As Match In Regex.Matches(escapedText, rule.Pattern)
                MyBase.Select(reg.Index, reg.Length)
                MyBase.SelectionFont = rule.Font
                MyBase.SelectionColor = rule.Color
            Next reg
        Next rule

        ' Finds lookahead "(?=" and lookbehind "(?<=" openers. Each one and its matching ")" are
        ' marked red; an opener with no match stays as the rules left it.
        For Each reg As Match In Regex.Matches(escapedText, "(?<=^|[^\\])\(\?<?=")
            Dim pos As Integer = GetCloseBracketPos(escapedText, reg.Index, "("c, ")"c)
            If pos <> -1 Then
                MyBase.Select(reg.Index, reg.Length)
                MyBase.SelectionFont = boldFont
                MyBase.SelectionColor = Color.Red
                MyBase.Select(pos, 1)
                MyBase.SelectionFont = boldFont
                MyBase.SelectionColor = Color.Red
            End If
        Next reg

        ' Puts back the user's caret and selection, which the Select calls moved.
        MyBase.SelectionStart = caret
        MyBase.SelectionLength = len
        Updating = False
        EndUpdate()
    End Sub
    Private Sub Check()
        Try
            ' Only the constructor's ArgumentException is used as the validity result. An empty
            ' pattern counts as valid.
            Dim R As New Regex(Text)
            RaiseEvent RegexChecked(Me, New RegexInputBoxCheckedEventArgs With {.Success = True, .ErrorMessage = ""})
        Catch ex As System.ArgumentException
            RaiseEvent RegexChecked(Me, New RegexInputBoxCheckedEventArgs With {.Success = False, .ErrorMessage = ex.Message})
        End Try
    End Sub

    Public Event RegexChecked(ByVal sender As Object, ByVal e As RegexInputBoxCheckedEventArgs)
    Public Class RegexInputBoxCheckedEventArgs
        Public Success As Boolean
        Public ErrorMessage As String
    End Class
    ''' <summary>
    ''' startpos must hold the opening character, so the count starts at 1. For "(?=a(b))c" from
    ''' index 0 the result is 7. Returns -1 if the brackets never balance.
    ''' </summary>
    Private Function GetCloseBracketPos(ByVal inputstring As String, ByVal startpos As Integer, Optional ByVal OpenChar As Char = "("c, Optional ByVal CloseChar As Char = ")"c) As Integer
        Dim bracketopen As Integer = 0
        For i As Integer = startpos To inputstring.Length - 1
            If inputstring.Chars(i) = OpenChar Then
                bracketopen += 1
            ElseIf inputstring.Chars(i) = CloseChar Then
                bracketopen -= 1
                If bracketopen = 0 Then Return i
            End If
        Next
        Return -1
    End Function
#End Region
End Class
End Namespace
