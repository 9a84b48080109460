Imports belvinia.kbTextToSpeech
Namespace belvinia
Partial Friend Class StyleUI
    ''' <summary>
    ''' Eight label and spinner pairs. Each spinner is bound two ways to one field of a PuncPauses:
    ''' the pause in ms after a punctuation mark or after an empty line.
    ''' </summary>
    Public Class PunctuationPauseControls
        ''' <summary>
        ''' Set once in the constructor. The labels show only the mark, and all data flows through
        ''' the n_ spinners.
        ''' </summary>
        Friend l_Comma, l_Dot, l_Excl, l_Question, l_Ellips, l_Colon, l_Semicolon, l_Emptyline As Label
        ''' <summary>
        ''' The handlers below fix which PuncPauses member each spinner maps to, for example
        ''' n_Question with Quest and n_Ellips with Ellip.
        ''' </summary>
        Friend n_Comma, n_Dot, n_Excl, n_Question, n_Ellips, n_Colon, n_Semicolon, n_Emptyline As userinterface.NumericUpDownCustomFormat
        ''' <summary>
        ''' The handlers read and write this object, the one passed to the constructor. Dispose
        ''' needs the same reference to detach from its events.
        ''' </summary>
        Private Pauses As PuncPauses
        ''' <summary>
        ''' This must equal the number of pairs and the length of Labels and NumUpDowns, so change
        ''' all of them together when adding a mark.
        ''' </summary>
        Friend Const ITEMCOUNT As Integer = 8

        ''' <summary>
        ''' inc is the spinner step in ms. tt may be Nothing, in which case no tooltips are set.
        ''' </summary>
        Public Sub New(p As PuncPauses, tt As ToolTip, Optional inc As Integer = 50)
            ' Handlers are attached only after every Value below is set, so the ValueChanged
            ' events raised while the spinners are built find no handler and the initial load does
            ' not write back into p.
            Me.Pauses = p

            ' Anchored to both sides, the label can be stretched by its container, and MiddleRight
            ' then keeps the mark at its right edge, next to the spinner that follows it in
            ' AllControls.
            Me.l_Comma = New Label With {.Text = ",", .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .TextAlign = ContentAlignment.MiddleRight, .AutoSize = True}
            Me.l_Dot = New Label With {.Text = ".", .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .TextAlign = ContentAlignment.MiddleRight, .AutoSize = True}
            Me.l_Excl = New Label With {.Text = "!", .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .TextAlign = ContentAlignment.MiddleRight, .AutoSize = True}
            Me.l_Question = New Label With {.Text = "?", .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .TextAlign = ContentAlignment.MiddleRight, .AutoSize = True}
            Me.l_Ellips = New Label With {.Text = "…", .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .TextAlign = ContentAlignment.MiddleRight, .AutoSize = True}
            Me.l_Colon = New Label With {.Text = ":", .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .TextAlign = ContentAlignment.MiddleRight, .AutoSize = True}
            Me.l_Semicolon = New Label With {.Text = ";", .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .TextAlign = ContentAlignment.MiddleRight, .AutoSize = True}
            ' Unlike the single marks above, this label's text is a Russian phrase for an empty
            ' line, and AutoSize lets it grow wider than the others.
            Me.l_Emptyline = New Label With {.Text = "пустая строка", .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .TextAlign = ContentAlignment.MiddleRight, .AutoSize = True}

            ' The range is 0..15000 ms, and Minimum and Maximum are set before Value. The p values
            ' are not clamped, so any outside that range make the Value assignment throw.
            Me.n_Comma = New userinterface.NumericUpDownCustomFormat("000 ms") With {
                .Increment = inc, .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center,
                .Minimum = 0, .Maximum = 15000, .Anchor = AnchorStyles.Left,
                .Value = p.Comma}

            ' Same settings as n_Comma. With the default inc of 50, the up arrow takes 120 to 170,
            ' not to a multiple of 50. From 14980 it stops at Maximum 15000, because NumericUpDown
            ' clamps stepped values.
            Me.n_Dot = New userinterface.NumericUpDownCustomFormat("000 ms") With {
                .Increment = inc, .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center,
                .Minimum = 0, .Maximum = 15000, .Anchor = AnchorStyles.Left,
                .Value = p.Dot}

            Me.n_Excl = New userinterface.NumericUpDownCustomFormat("000 ms") With {
                .Increment = inc, .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center,
                .Minimum = 0, .Maximum = 15000, .Anchor = AnchorStyles.Left,
                .Value = p.Excl}

            Me.n_Question = New userinterface.NumericUpDownCustomFormat("000 ms") With {
                .Increment = inc, .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center,
                .Minimum = 0, .Maximum = 15000, .Anchor = AnchorStyles.Left,
                .Value = p.Quest}

            Me.n_Ellips = New userinterface.NumericUpDownCustomFormat("000 ms") With {
                .Increment = inc, .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center,
                .Minimum = 0, .Maximum = 15000, .Anchor = AnchorStyles.Left,
                .Value = p.Ellip}

            Me.n_Colon = New userinterface.NumericUpDownCustomFormat("000 ms") With {
                .Increment = inc, .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center,
                .Minimum = 0, .Maximum = 15000, .Anchor = AnchorStyles.Left,
                .Value = p.Colon}

            Me.n_Semicolon = New userinterface.NumericUpDownCustomFormat("000 ms") With {
                .Increment = inc, .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center,
                .Minimum = 0, .Maximum = 15000, .Anchor = AnchorStyles.Left,
                .Value = p.Semicol}

            Me.n_Emptyline = New userinterface.NumericUpDownCustomFormat("000 ms") With {
                .Increment = inc, .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center,
                .Minimum = 0, .Maximum = 15000, .Anchor = AnchorStyles.Left,
                .Value = p.EmptyLine}

            ' Spinner edits write to the pauses, and PuncPauses change events write back into the
            ' spinners. Dispose removes both sets.
            AddHandler Me.n_Comma.ValueChanged, AddressOf Me.n_CommaChanged
            ' Each spinner's ValueChanged is wired to its own handler, which names its field
            ' directly. The handlers do not use sender, so one handler cannot serve two spinners
            ' without changes.
            AddHandler Me.n_Dot.ValueChanged, AddressOf Me.n_DotChanged
            AddHandler Me.n_Excl.ValueChanged, AddressOf Me.n_ExclChanged
            AddHandler Me.n_Question.ValueChanged, AddressOf Me.n_QuestionChanged
            AddHandler Me.n_Ellips.ValueChanged, AddressOf Me.n_EllipsChanged
            AddHandler Me.n_Colon.ValueChanged, AddressOf Me.n_ColonChanged
            AddHandler Me.n_Semicolon.ValueChanged, AddressOf Me.n_SemicolonChanged
            AddHandler Me.n_Emptyline.ValueChanged, AddressOf Me.n_EmptyLineChanged

            ' The round trip ends on its own. When n_Dot changes, n_DotChanged sets Pauses.Dot. If
            ' PuncPauses then raises DotChanged, p_DotChanged assigns the same number back to
            ' n_Dot, which raises no further ValueChanged because NumericUpDown raises it only
            ' when Value really changes.
            AddHandler p.CommaChanged, AddressOf Me.p_CommaChanged
            AddHandler p.DotChanged, AddressOf Me.p_DotChanged
            AddHandler p.ExclChanged, AddressOf Me.p_ExclChanged
            ' The PuncPauses members use their own short names, Quest, Ellip and Semicol, for the
            ' question, ellipsis and semicolon spinners.
            AddHandler p.QuestChanged, AddressOf Me.p_QuestionChanged
            AddHandler p.EllipChanged, AddressOf Me.p_EllipsChanged
            AddHandler p.ColonChanged, AddressOf Me.p_ColonChanged
            AddHandler p.SemicolChanged, AddressOf Me.p_SemicolonChanged
            AddHandler p.EmptyLineChanged, AddressOf Me.p_EmptyLineChanged

            ' The tooltips describe each pause in Russian and go only on the spinners. The labels
            ' get none.
            If tt IsNot Nothing Then
                tt.SetToolTip(Me.n_Ellips, "Пауза после знака ""троеточие""")
                tt.SetToolTip(Me.n_Dot, "Пауза после точки")
                tt.SetToolTip(Me.n_Excl, "Пауза после восклицательного знака")
                tt.SetToolTip(Me.n_Question, "Пауза после вопросительного знака")
                tt.SetToolTip(Me.n_Comma, "Пауза после запятой")
                tt.SetToolTip(Me.n_Semicolon, "Пауза после точки с запятой")
                tt.SetToolTip(Me.n_Colon, "Пауза после двоеточия")
                tt.SetToolTip(Me.n_Emptyline, "Пауза после пустой строки")
            End If
        End Sub

        ''' <summary>
        ''' CInt on the Decimal cannot overflow, since Maximum is 15000.
        ''' </summary>
        Private Sub n_CommaChanged(sender As Object, e As EventArgs)
            ' CInt rounds a fractional Value half to even, so a Value of 12.5 would store 12. The
            ' integral Minimum and Increment keep stepped values whole.
            Pauses.Comma = CInt(Me.n_Comma.Value)
        End Sub

        Private Sub n_DotChanged(sender As Object, e As EventArgs)
            Pauses.Dot = CInt(Me.n_Dot.Value)
        End Sub

        Private Sub n_ExclChanged(sender As Object, e As EventArgs)
            Pauses.Excl = CInt(Me.n_Excl.Value)
        End Sub

        Private Sub n_QuestionChanged(sender As Object, e As EventArgs)
            Pauses.Quest = CInt(Me.n_Question.Value)
        End Sub

        Private Sub n_EllipsChanged(sender As Object, e As EventArgs)
            Pauses.Ellip = CInt(Me.n_Ellips.Value)
        End Sub

        Private Sub n_ColonChanged(sender As Object, e As EventArgs)
            Pauses.Colon = CInt(Me.n_Colon.Value)
        End Sub

        Private Sub n_SemicolonChanged(sender As Object, e As EventArgs)
            Pauses.Semicol = CInt(Me.n_Semicolon.Value)
        End Sub

        Private Sub n_EmptyLineChanged(sender As Object, e As EventArgs)
            Pauses.EmptyLine = CInt(Me.n_Emptyline.Value)
        End Sub

        ''' <summary>
        ''' The Value assignment throws if the stored pause is outside 0..15000.
        ''' </summary>
        Private Sub p_CommaChanged(sender As Object, e As EventArgs)
            ' The Integer pause widens to Decimal without loss. If the spinner already shows that
            ' number, the assignment changes nothing and raises no ValueChanged.
            Me.n_Comma.Value = Me.Pauses.Comma
        End Sub

        Private Sub p_DotChanged(sender As Object, e As EventArgs)
            Me.n_Dot.Value = Me.Pauses.Dot
        End Sub

        Private Sub p_ExclChanged(sender As Object, e As EventArgs)
            Me.n_Excl.Value = Me.Pauses.Excl
        End Sub

        Private Sub p_QuestionChanged(sender As Object, e As EventArgs)
            Me.n_Question.Value = Me.Pauses.Quest
        End Sub

        Private Sub p_EllipsChanged(sender As Object, e As EventArgs)
            Me.n_Ellips.Value = Me.Pauses.Ellip
        End Sub

        Private Sub p_ColonChanged(sender As Object, e As EventArgs)
            Me.n_Colon.Value = Me.Pauses.Colon
        End Sub

        Private Sub p_SemicolonChanged(sender As Object, e As EventArgs)
            Me.n_Semicolon.Value = Me.Pauses.Semicol
        End Sub

        Private Sub p_EmptyLineChanged(sender As Object, e As EventArgs)
            Me.n_Emptyline.Value = Me.Pauses.EmptyLine
        End Sub

        ''' <summary>
        ''' Each label comes before its spinner, and the pairs follow the same order as Labels and
        ''' NumUpDowns. Each call builds a new array.
        ''' </summary>
        Friend ReadOnly Property AllControls As Control()
            Get
                ' Dispose walks this array, so a control added as a new field must also be listed
                ' here, or it will not be disposed.
                Return {l_Comma, n_Comma, l_Dot, n_Dot, l_Excl, n_Excl, l_Question, n_Question, l_Ellips, n_Ellips, l_Colon, n_Colon, l_Semicolon, n_Semicolon, l_Emptyline, n_Emptyline}
            End Get
        End Property

        Friend ReadOnly Property Labels As Label()
            Get
                ' Labels(i) and NumUpDowns(i) belong to the same mark; for example, index 4 is the
                ' ellipsis label and n_Ellips. Both arrays hold ITEMCOUNT entries.
                Return {l_Comma, l_Dot, l_Excl, l_Question, l_Ellips, l_Colon, l_Semicolon, l_Emptyline}
            End Get
        End Property

        Friend ReadOnly Property NumUpDowns As userinterface.NumericUpDownCustomFormat()
            Get
                Return {n_Comma, n_Dot, n_Excl, n_Question, n_Ellips, n_Colon, n_Semicolon, n_Emptyline}
            End Get
        End Property

        ''' <summary>
        ''' The PuncPauses object would otherwise keep this instance alive through its delegates and
        ''' keep writing into disposed spinners.
        ''' </summary>
        Public Sub Dispose()
            ' RemoveHandler with AddressOf builds a new delegate that equals the one added, with
            ' the same target and method, so it detaches exactly the handler registered in the
            ' constructor.
            RemoveHandler Me.n_Comma.ValueChanged, AddressOf Me.n_CommaChanged
            RemoveHandler Me.n_Dot.ValueChanged, AddressOf Me.n_DotChanged
            RemoveHandler Me.n_Excl.ValueChanged, AddressOf Me.n_ExclChanged
            RemoveHandler Me.n_Question.ValueChanged, AddressOf Me.n_QuestionChanged
            RemoveHandler Me.n_Ellips.ValueChanged, AddressOf Me.n_EllipsChanged
            RemoveHandler Me.n_Colon.ValueChanged, AddressOf Me.n_ColonChanged
            RemoveHandler Me.n_Semicolon.ValueChanged, AddressOf Me.n_SemicolonChanged
            RemoveHandler Me.n_Emptyline.ValueChanged, AddressOf Me.n_EmptyLineChanged

            ' Detaching from Pauses is what lets this object be collected while PuncPauses lives
            ' on. After these lines, later pause changes no longer reach the spinners.
            RemoveHandler Pauses.CommaChanged, AddressOf Me.p_CommaChanged
            RemoveHandler Pauses.DotChanged, AddressOf Me.p_DotChanged
            RemoveHandler Pauses.ExclChanged, AddressOf Me.p_ExclChanged
            RemoveHandler Pauses.QuestChanged, AddressOf Me.p_QuestionChanged
            RemoveHandler Pauses.EllipChanged, AddressOf Me.p_EllipsChanged
            RemoveHandler Pauses.ColonChanged, AddressOf Me.p_ColonChanged
            RemoveHandler Pauses.SemicolChanged, AddressOf Me.p_SemicolonChanged
            RemoveHandler Pauses.EmptyLineChanged, AddressOf Me.p_EmptyLineChanged

            ' AllControls builds a fresh array from the fields, so this loop visits all eight
            ' labels and eight spinners, even those already taken out of a layout.
            For Each c In Me.AllControls
                If c Is Nothing Then Continue For
                ' A control that is already disposed, for instance together with a form that held
                ' it, is skipped, so Dispose can still run after its container has closed.
                If c.IsDisposed Then Continue For
                ' Control.Dispose also removes the control from its parent's Controls collection,
                ' so the label and spinner pairs disappear from whatever layout held them.
                c.Dispose()
            Next
        End Sub
    End Class

End Class
End Namespace
