' Builds the row of WinForms editors for one speech style and keeps them bound to it in both
' directions. The editors are a title label, two pause spinners, two announcement text boxes,
' speed and pitch spinners and a relative checkbox. Handlers prefixed c_ copy a control's value
' into the style. Handlers prefixed s_ copy the style's value back into the control when the style
' raises its change event. Each row registers itself in style.Controls, so a change of the
' relative flag reaches every row that edits the same style, and Dispose undoes all of this.
Imports belvinia.kbTextToSpeech

Namespace belvinia
Partial Friend Class StyleUI
    ''' <summary>
    ''' Implements iKeyedItem so a KeyedCollection can find the row for a given SpeechStyle
    ''' instance.
    ''' </summary>
    Friend Class StyleControls
        Implements iKeyedItem(Of SpeechStyle)

        Public Title As Label,
               ForeSilence As userinterface.NumericUpDownCustomFormat,
               ForeAnnounce As TextBox,
               Speed, Pitch As userinterface.NumericUpDownCustomFormat,
               AfterAnnounce As TextBox,
               AfterSilence As userinterface.NumericUpDownCustomFormat,
               Relative As CheckBox

        Public Style As SpeechStyle
        ''' <summary>
        ''' Supplies the speed and pitch limits, decimal counts and defaults used whenever the
        ''' spinner ranges are rebuilt.
        ''' </summary>
        Private Preset As SpeechStylePreset

        ''' <summary>
        ''' Returns the eight child controls as a fresh array on each read. Dispose walks it and
        ''' skips entries that are Nothing or already disposed.
        ''' </summary>
        Friend ReadOnly Property AllControls As IEnumerable(Of Control)
            Get
                Return {Title,
                    ForeSilence, ForeAnnounce,
                    Speed, Pitch,
                    AfterAnnounce, AfterSilence,
                    Relative}
            End Get
        End Property

        ''' <summary>
        ''' Adapter for MouseClick that forwards to setactivetb, so clicking a box also retargets
        ''' the shared menu when no Enter event is raised.
        ''' </summary>
        Private Sub setactivetbC(sender As Object, e As MouseEventArgs)
            setactivetb(sender, New EventArgs)
        End Sub

        ''' <summary>
        ''' Points the shared announcement context menu at the text box that was entered or clicked,
        ''' so menu actions apply to that box. The call is ignored if the sender is not a text box
        ''' or its menu is not a SpeechStyleAnnounceContextMenu.
        ''' </summary>
        Private Sub setactivetb(sender As Object, e As EventArgs)
            Dim tb As TextBox = TryCast(sender, TextBox)
            If tb Is Nothing Then Exit Sub
            Dim ctl As SpeechStyleAnnounceContextMenu = TryCast(tb.ContextMenuStrip, SpeechStyleAnnounceContextMenu)
            If ctl Is Nothing Then Exit Sub
            ctl.Target = tb
        End Sub

        ''' <summary>
        ''' pinc is the step of both pause spinners in milliseconds. With the 0 to 15000 ms range
        ''' and the default of 50, one click moves a pause from 0 to 50 ms. tt and cont are shared
        ''' with the caller's other rows.
        ''' </summary>
        Public Sub New(style As SpeechStyle,
                       Preset As SpeechStylePreset,
                       tt As ToolTip,
                       cont As ContextMenuStrip,
                       Optional pinc As Integer = 50)

            Me.Style = style
            Me.Preset = Preset
            Dim name As String = GetAttribute.GetDescription(style.Key)

            Me.ForeSilence = New userinterface.NumericUpDownCustomFormat("000 ms") With {
                .Increment = pinc, .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center,
                .Minimum = 0, .Maximum = 15000, .Anchor = AnchorStyles.None,
                .Value = style.ForeSilence}
            Me.AfterSilence = New userinterface.NumericUpDownCustomFormat("000 ms") With {
                .Increment = pinc, .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center,
                .Minimum = 0, .Maximum = 15000, .Anchor = AnchorStyles.None,
                .Value = style.AfterSilence}

            ' Both announcement boxes get the same context menu that was passed in, which is why
            ' setactivetb has to retarget it.
            Me.ForeAnnounce = New TextBox With {.Multiline = True, .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom, .Text = style.ForeAnnounce, .ContextMenuStrip = cont}
            Me.AfterAnnounce = New TextBox With {.Multiline = True, .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom, .Text = style.AfterAnnounce, .ContextMenuStrip = cont}

            AddHandler ForeAnnounce.Enter, AddressOf setactivetb
            AddHandler AfterAnnounce.Enter, AddressOf setactivetb
            AddHandler ForeAnnounce.MouseClick, AddressOf setactivetbC
            AddHandler AfterAnnounce.MouseClick, AddressOf setactivetbC

            ' decb is the second format argument of the speed and pitch spinners: 2 for a relative
            ' style, 1 otherwise.
            Dim decc As Integer,
                mx, mn, invc As Single,
                decb As Integer 'decc: number of decimal places to display

            decb = 1

            If style.IsRelative Then decb = 2

            mx = Preset.SpeedMaximum
            mn = Preset.SpeedMinimum
            decc = Preset.SpeedDecimal
            ' The step is one unit of the last shown decimal: SpeedDecimal 2 gives 1 / 10^2 =
            ' 0.01.
            invc = 1 / 10 ^ Preset.SpeedDecimal

            ' A relative style holds an offset, so its range is made symmetric: with SpeedMaximum
            ' 10 the range becomes -10 to 10.
            If style.IsRelative Then
                mn = mx * -1
            End If
            ' Clamps the stored speed into the range before it becomes the spinner's Value. The
            ' style's change handlers are attached only further down, so this triggers no s_
            ' handler of this row.
            If style.Speed > mx Then style.Speed = mx
            If style.Speed < mn Then style.Speed = mn

            ' In the With block, Minimum and Maximum are set before Value, so the value is applied
            ' against the final range.
            Me.Speed = New userinterface.NumericUpDownCustomFormat(decc, decb) With {
                .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center, .Anchor = AnchorStyles.None,
                .Minimum = mn, .Maximum = mx, .Increment = invc, .Value = style.Speed}

            ' Pitch repeats the speed steps with the pitch limits, and decb applies to both.
            mx = Preset.PitchMaximum
            mn = Preset.PitchMinimum
            decc = Preset.PitchDecimal
            invc = 1 / 10 ^ Preset.PitchDecimal

            If style.IsRelative Then
                mn = mx * -1
            End If
            If style.Pitch > mx Then style.Pitch = mx
            If style.Pitch < mn Then style.Pitch = mn

            Me.Pitch = New userinterface.NumericUpDownCustomFormat(decc, decb) With {
                .Size = New Size(70, 18), .TextAlign = HorizontalAlignment.Center, .Anchor = AnchorStyles.None,
                .Minimum = mn, .Maximum = mx, .Increment = invc, .Value = style.Pitch}


            ' The checkbox is enabled only when the style's exact runtime type is
            ' SpeechStyleRelative; the Is comparison does not match a derived type.
            Me.Relative = New CheckBox With {.AutoSize = True, .CheckAlign = ContentAlignment.MiddleRight, .Text = "+/-", .Anchor = AnchorStyles.None, .Checked = style.IsRelative, .Enabled = (style.GetType Is GetType(SpeechStyleRelative))}

            ' Each Tag holds the style, a field index from 0 (fore pause) to 6 (relative flag) and
            ' this row, so code that is given only the control can reach both.
            Me.ForeSilence.Tag = {style, 0, Me}
            Me.ForeAnnounce.Tag = {style, 1, Me}
            Me.Speed.Tag = {style, 2, Me}
            Me.Pitch.Tag = {style, 3, Me}
            Me.AfterAnnounce.Tag = {style, 4, Me}
            Me.AfterSilence.Tag = {style, 5, Me}
            Me.Relative.Tag = {style, 6, Me}

            Me.Title = New Label With {.Anchor = AnchorStyles.Left Or AnchorStyles.Right, .TextAlign = ContentAlignment.MiddleRight, .Text = name, .AutoSize = True}

            ' Each tooltip quotes the style's description, obtained above, between Chr(34)
            ' characters.
            tt.SetToolTip(Me.ForeAnnounce, "Объявление в начале стиля " + Chr(34) + name + Chr(34))
            tt.SetToolTip(Me.AfterAnnounce, "Объявление в конце стиля " + Chr(34) + name + Chr(34))
            tt.SetToolTip(Me.ForeSilence, "Пауза в начале стиля " + Chr(34) + name + Chr(34))
            tt.SetToolTip(Me.AfterSilence, "Пауза в конце стиля " + Chr(34) + name + Chr(34))
            tt.SetToolTip(Me.Pitch, "Тембр голоса стиля " + Chr(34) + name + Chr(34))
            tt.SetToolTip(Me.Speed, "Скорость чтения стиля " + Chr(34) + name + Chr(34))
            tt.SetToolTip(Me.Relative, "Относительный стиль" + vbNewLine + "(значения тембра и скорости складываются с другими активными стилями)")


            ' Style-to-control direction. These subscriptions keep the style holding references to
            ' this row until Dispose removes them.
            AddHandler style.ForeSilenceChanged, AddressOf s_ForeSilenceChanged
            AddHandler style.ForeAnnounceChanged, AddressOf s_ForeAnnounceChanged
            AddHandler style.PitchChanged, AddressOf s_PitchChanged
            AddHandler style.SpeedChanged, AddressOf s_SpeedChanged
            AddHandler style.AfterAnnounceChanged, AddressOf s_AfterAnnounceChanged
            AddHandler style.AfterSilenceChanged, AddressOf s_AfterSilenceChanged
            AddHandler style.IsRelativeChanged, AddressOf s_RelativeChanged

            ' Control-to-style direction. It is attached after every initial value is set, so
            ' building the row writes nothing back into the style.
            AddHandler ForeSilence.ValueChanged, AddressOf c_ForeSilenceChanged
            AddHandler ForeAnnounce.TextChanged, AddressOf c_ForeAnnounceChanged
            AddHandler Pitch.ValueChanged, AddressOf c_PitchChanged
            AddHandler Speed.ValueChanged, AddressOf c_SpeedChanged
            AddHandler AfterAnnounce.TextChanged, AddressOf c_AfterAnnounceChanged
            AddHandler AfterSilence.ValueChanged, AddressOf c_AfterSilenceChanged
            AddHandler Relative.CheckedChanged, AddressOf c_RelativeChanged

            ' This registration is what s_RelativeChanged iterates over and what Dispose removes.
            style.Controls.Add(Me)

        End Sub

        ''' <summary>
        ''' Pauses are stored as whole milliseconds, so CInt converts the spinner's Decimal value.
        ''' </summary>
        Private Sub c_ForeSilenceChanged(sender As Object, e As EventArgs)
            Style.ForeSilence = CInt(ForeSilence.Value)
        End Sub

        Private Sub s_ForeSilenceChanged(sender As Object, e As EventArgs)
            ForeSilence.Value = Style.ForeSilence
        End Sub

        Private Sub c_ForeAnnounceChanged(sender As Object, e As EventArgs)
            Style.ForeAnnounce = ForeAnnounce.Text
        End Sub

        Private Sub s_ForeAnnounceChanged(sender As Object, e As EventArgs)
            ForeAnnounce.Text = Style.ForeAnnounce
        End Sub

        ''' <summary>
        ''' Speed is stored as Single, so CSng converts the spinner's Decimal value; s_SpeedChanged
        ''' converts it back with CDec.
        ''' </summary>
        Private Sub c_SpeedChanged(sender As Object, e As EventArgs)
            Style.Speed = CSng(Speed.Value)
        End Sub

        Private Sub s_SpeedChanged(sender As Object, e As EventArgs)
            Speed.Value = CDec(Style.Speed)
        End Sub
        Private Sub c_PitchChanged(sender As Object, e As EventArgs)
            Style.Pitch = CSng(Pitch.Value)
        End Sub

        Private Sub s_PitchChanged(sender As Object, e As EventArgs)
            Pitch.Value = CDec(Style.Pitch)
        End Sub

        Private Sub c_AfterAnnounceChanged(sender As Object, e As EventArgs)
            Style.AfterAnnounce = AfterAnnounce.Text
        End Sub

        Private Sub s_AfterAnnounceChanged(sender As Object, e As EventArgs)
            AfterAnnounce.Text = Style.AfterAnnounce
        End Sub

        Private Sub c_AfterSilenceChanged(sender As Object, e As EventArgs)
            Style.AfterSilence = CInt(AfterSilence.Value)
        End Sub
        Private Sub s_AfterSilenceChanged(sender As Object, e As EventArgs)
            AfterSilence.Value = Style.AfterSilence
        End Sub

        ''' <summary>
        ''' The flag is written from the checkbox only for a SpeechStyleRelative. For any other
        ''' style the click leaves the style unchanged.
        ''' </summary>
        Private Sub c_RelativeChanged(sender As Object, e As EventArgs)
            Dim s As SpeechStyleRelative = TryCast(Style, SpeechStyleRelative)
            If s Is Nothing Then Exit Sub
            s.IsRelative = Relative.Checked
        End Sub

        ''' <summary>
        ''' Syncs the checkbox, then rebuilds the lower bound and format of speed and pitch on every
        ''' row registered for this style. Relative mode sets the minimum to minus the preset
        ''' maximum, and absolute mode restores the preset minimum. Maximum is not touched.
        ''' </summary>
        Private Sub s_RelativeChanged(sender As Object, e As EventArgs)
            Relative.Checked = Style.IsRelative
            For Each ctl As StyleControls In Style.Controls
                If Style.IsRelative Then
                    ctl.Speed.Minimum = Preset.SpeedMaximum * -1
                    ctl.Pitch.Minimum = Preset.PitchMaximum * -1
                    ctl.Speed.UpdateStyle(ctl.Speed.DecimalPlaces, 2)
                    ctl.Pitch.UpdateStyle(ctl.Pitch.DecimalPlaces, 2)
                Else
                    ctl.Speed.Minimum = Preset.SpeedMinimum
                    ctl.Pitch.Minimum = Preset.PitchMinimum
                    ctl.Speed.UpdateStyle(ctl.Speed.DecimalPlaces, 1)
                    ctl.Pitch.UpdateStyle(ctl.Pitch.DecimalPlaces, 1)
                End If
            Next

            ' Resets the values to a neutral start: a zero offset for relative, or the preset
            ' defaults for absolute.
            If Style.IsRelative Then
                Style.Pitch = 0
                Style.Speed = 0
            Else
                Style.Pitch = Preset.PitchDefault
                Style.Speed = Preset.SpeedDefault
            End If
        End Sub

        ''' <summary>
        ''' Reapplies this row's speed and pitch format, range and value for the given mode, using
        ''' the same rules as the constructor. Unlike s_RelativeChanged, it affects only this row
        ''' and sets the spinner values (0, or the preset default) rather than the style's values.
        ''' </summary>
        Friend Sub UpdateRelative(IsRelative As Boolean)
            Dim decc As Integer,
                mx, mn, invc As Single,
                decb As Integer

            decb = 1

            If IsRelative Then decb = 2

            mx = Preset.SpeedMaximum
            mn = Preset.SpeedMinimum
            decc = Preset.SpeedDecimal
            invc = 1 / 10 ^ Preset.SpeedDecimal

            If IsRelative Then
                mn = mx * -1
            End If
            ' Clamps the style's own value into the new range first, so it is never left outside
            ' the bounds that the spinner shows.
            If Style.Speed > mx Then Style.Speed = mx
            If Style.Speed < mn Then Style.Speed = mn

            ' Format and bounds are updated before Value is assigned, so the new value is checked
            ' against the new range.
            Speed.UpdateStyle(decc, decb)
            Speed.Minimum = mn
            Speed.Maximum = mx
            If IsRelative Then
                Speed.Value = 0
            Else
                Speed.Value = Preset.SpeedDefault
            End If


            mx = Preset.PitchMaximum
            mn = Preset.PitchMinimum
            decc = Preset.PitchDecimal
            invc = 1 / 10 ^ Preset.PitchDecimal

            If IsRelative Then
                mn = mx * -1
            End If
            If Style.Pitch > mx Then Style.Pitch = mx
            If Style.Pitch < mn Then Style.Pitch = mn

            Pitch.UpdateStyle(decc, decb)
            Pitch.Minimum = mn
            Pitch.Maximum = mx
            If IsRelative Then
                Pitch.Value = 0
            Else
                Pitch.Value = Preset.PitchDefault
            End If

        End Sub

        ''' <summary>
        ''' Detaches all fourteen handlers added in the constructor, unregisters the row from
        ''' style.Controls and disposes the child controls. The AddressOf delegates match those
        ''' added earlier because they name the same instance methods.
        ''' </summary>
        Public Sub Dispose()
            RemoveHandler Style.ForeSilenceChanged, AddressOf s_ForeSilenceChanged
            RemoveHandler Style.ForeAnnounceChanged, AddressOf s_ForeAnnounceChanged
            RemoveHandler Style.PitchChanged, AddressOf s_PitchChanged
            RemoveHandler Style.SpeedChanged, AddressOf s_SpeedChanged
            RemoveHandler Style.AfterAnnounceChanged, AddressOf s_AfterAnnounceChanged
            RemoveHandler Style.AfterSilenceChanged, AddressOf s_AfterSilenceChanged
            RemoveHandler Style.IsRelativeChanged, AddressOf s_RelativeChanged

            RemoveHandler ForeSilence.ValueChanged, AddressOf c_ForeSilenceChanged
            RemoveHandler ForeAnnounce.TextChanged, AddressOf c_ForeAnnounceChanged
            RemoveHandler Pitch.ValueChanged, AddressOf c_PitchChanged
            RemoveHandler Speed.ValueChanged, AddressOf c_SpeedChanged
            RemoveHandler AfterAnnounce.TextChanged, AddressOf c_AfterAnnounceChanged
            RemoveHandler AfterSilence.ValueChanged, AddressOf c_AfterSilenceChanged
            RemoveHandler Relative.CheckedChanged, AddressOf c_RelativeChanged

            Style.Controls.Remove(Me)

            For Each c In AllControls
                If c Is Nothing Then Continue For
                If c.IsDisposed Then Continue For
                c.Dispose()
            Next
        End Sub

        ''' <summary>
        ''' The key is the style object itself, so a keyed collection holds at most one row per
        ''' SpeechStyle instance.
        ''' </summary>
        Public ReadOnly Property Key As SpeechStyle Implements iKeyedItem(Of SpeechStyle).Key
            Get
                Return Style
            End Get
        End Property
    End Class
End Class
End Namespace
