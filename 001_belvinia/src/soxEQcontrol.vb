' A WinForms user control that edits a list of SoX equalizer bands and converts it to and from an
' effect string such as " equalizer 1000 1 -3". The band list eq holds the state: the Parameters
' setter and the toolbar buttons change it, then BuildEQ recreates one eqGainctl per band in the
' tEQ table, and EqUPD copies slider edits back using each control's 1-based Tag. Presets are
' name/string pairs kept in the cPres combo box, and choosing one feeds its string to Parameters.
' Samplerate caps band frequencies; a band above the cap sets fErr, which Timer1 reports after the
' rebuild.
Imports System.Text.RegularExpressions

Namespace belvinia
Friend Class soxEQcontrol
    Public Event ParametersChanged As EventHandler

    ''' <summary>
    ''' Combo box item for one named preset; ToString makes the box display only the name.
    ''' </summary>
    Private Class preset
        Public Name As String
        Public Preset As String

        Public Sub New(Name As String, Preset As String)
            Me.Name = Name
            Me.Preset = Preset
        End Sub

        Public Overrides Function ToString() As String
            Return Me.Name
        End Function
    End Class

    ''' <summary>
    ''' One band's frequency in Hz, width (Q) and gain in dB; a new band defaults to 1000 Hz, width
    ''' 1 and gain 0.
    ''' </summary>
    Private Class eqband
        Public Freq As Integer = 1000
        Public Bw As Decimal = 1
        Public Gain As Integer
    End Class

    ''' <summary>
    ''' Serialises the preset list as one "Name|ParameterString" pair per line, the format the
    ''' setter reads back.
    ''' </summary>
    Public Property Presets As String
        Get
            Dim sb As New System.Text.StringBuilder
            Dim p As preset
            For Each p In cPres.Items
                If sb.Length > 0 Then sb.AppendLine()
                sb.Append(p.Name)
                sb.Append("|")
                sb.Append(p.Preset)
            Next

            Return sb.ToString
        End Get
        Set(ByVal value As String)
            ' Splits on CR LF only, which matches what AppendLine writes on Windows; blank lines
            ' are skipped.
            Dim vl As String() = Split(value, vbCrLf)
            cPres.Items.Clear()
            For Each s As String In vl
                If String.IsNullOrEmpty(s) Then Continue For

                ' The limit of 2 splits only at the first bar, so the parameter part may contain
                ' more bars; a line with no bar is dropped.
                Dim i() As String = Split(s, "|", 2)
                If i.Length > 1 Then
                    Dim p As New preset(i(0), i(1))
                    cPres.Items.Add(p)
                    ' Reselects the preset whose string exactly equals the current parameters, so
                    ' the box still shows the active preset after reloading.
                    If Me.Parameters = i(1) Then cPres.SelectedItem = p
                End If
            Next
        End Set
    End Property

    Private Sub cPres_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cPres.SelectedIndexChanged
        Dim d As preset
        Try
            ' With no selection SelectedIndex is -1 and indexing throws, so the handler simply
            ' returns.
            d = cPres.Items(cPres.SelectedIndex)
        Catch ex As Exception
            Exit Sub
        End Try

        If d Is Nothing Then Exit Sub

        Me.Parameters = d.Preset
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        'добавить профиль
        Dim p As New preset(cPres.Text, Me.Parameters)
        ' FindStringExact ignores case, so "Bass" replaces an existing "bass" entry instead of
        ' adding a second one.
        Dim idx As Integer = cPres.FindStringExact(cPres.Text)
        If idx >= 0 Then 'переписать
            cPres.Items(idx) = p
        Else  'добавить
            cPres.Items.Add(p)
            cPres.SelectedItem = p
        End If
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        'удалить профиль
        Try
            ' RemoveAt(-1) throws when nothing is selected; the exception is swallowed so the
            ' click does nothing.
            cPres.Items.RemoveAt(cPres.SelectedIndex)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Spreads default frequencies on a curve that packs low bands together: maxfreq * (i/count)^e,
    ''' floored at 20 Hz. With maxfreq 20000 and 4 bands, i = 1..4 gives about 461, 3040, 9150 and
    ''' 20000 Hz.
    ''' </summary>
    Private Function DefFreq(ByVal i As Integer) As Integer
        Dim f As Single = maxfreq * (i / eq.Count) ^ Math.E
        If f < 20 Then f = 20
        Return CInt(f)
    End Function

    ''' <summary>
    ''' Sample rate and the highest band frequency it allows; maxfreq is always derived from _sr by
    ''' the Samplerate setter.
    ''' </summary>
    Private _sr As Integer = 48000
    Private maxfreq As Integer = 20000
    Private eq As New List(Of eqband)

    Public Property Samplerate As Integer
        Get
            Return _sr
        End Get
        Set(value As Integer)
            _sr = value
            ' Half the sample rate is the highest usable frequency, e.g. 22050 gives 11025 while
            ' 48000 gives 24000, which is capped to 20000.
            maxfreq = CInt(value / 2)
            If maxfreq > 20000 Then maxfreq = 20000 '20000 hz max allowed by sox
            ' Rebuilding also re-runs the frequency check, so a rate change can raise the warning
            ' from Timer1.
            BuildEQ()
        End Set
    End Property

    ''' <summary>
    ''' Like Parameters but leaves out bands with zero gain, since they would not change the sound;
    ''' when disabled, or when every gain is zero, a single space is returned.
    ''' </summary>
    Public ReadOnly Property ParameterString
        Get
            If cEnabled.Checked Then
                Dim sb As New System.Text.StringBuilder
                For i As Integer = 1 To eq.Count
                    If eq(i - 1).Gain <> 0 Then
                        sb.Append(" equalizer ")
                        sb.Append(eq(i - 1).Freq)
                        sb.Append(" ")
                        sb.Append(eq(i - 1).Bw)
                        sb.Append(" ")
                        sb.Append(eq(i - 1).Gain)
                    End If
                Next

                ' Bw is a Decimal and may be formatted with a comma under some cultures; SoX needs
                ' a dot.
                sb.Replace(","c, "."c)
                If sb.Length = 0 Then sb.Append(" ")

                Return sb.ToString
            Else
                Return " "
            End If
        End Get
    End Property

    Public Property pEnabled As Boolean
        Get
            Return cEnabled.Checked
        End Get
        Set(value As Boolean)
            If cEnabled.Checked <> value Then
                cEnabled.Checked = value
                RaiseEvent ParametersChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Round-trips every band, including zero-gain ones, so presets keep the full band layout; the
    ''' setter parses the same format.
    ''' </summary>
    Public Property Parameters As String
        Get
            If Not cEnabled.Checked Then Return " "

            Dim sb As New System.Text.StringBuilder
            For i As Integer = 1 To eq.Count
                sb.Append(" equalizer ")
                sb.Append(eq(i - 1).Freq)
                sb.Append(" ")
                sb.Append(eq(i - 1).Bw)
                sb.Append(" ")
                sb.Append(eq(i - 1).Gain)
            Next
            sb.Replace(","c, "."c)
            If sb.Length = 0 Then sb.Append(" ")
            Return sb.ToString
        End Get
        Set(value As String)
            ' A blank string means no equalizer: the control is disabled and the band list is left
            ' as it was.
            If String.IsNullOrWhiteSpace(value) Then
                cEnabled.Checked = False
                Exit Property
            End If

            _param = value
            eq.Clear()
            Dim s As Match
            ' Finds each "equalizer freq [width[q|o|h|k]] [gain]" group. A unit letter after the
            ' width is matched so the gain can still be found, but it is not kept.
            Dim mc As MatchCollection = Regex.Matches(value, "equalizer \d+( \d+(\.\d+)?[qohk]?)?( \-?\d+)?")
            Dim b As eqband
            Dim i As Integer = 1
            For Each m As Match In mc
                b = New eqband
                s = Regex.Match(m.Value, "(?<=equalizer )\d+")
                If s.Success Then b.Freq = CInt(s.Value)
                ' Both this look-behind and the gain look-behind need a width, so a group without
                ' one keeps the defaults Bw 1 and gain 0.
                s = Regex.Match(m.Value, "(?<=equalizer \d+ )\d+(\.\d+)?")
                ' The getter always writes a dot, so the value is parsed with the invariant culture.
                If s.Success Then b.Bw = Decimal.Parse(s.Value, Globalization.CultureInfo.InvariantCulture)
                s = Regex.Match(m.Value, "(?<=equalizer \d+ \d+(\.\d+)?[qohk]? )\-?\d+")
                If s.Success Then b.Gain = CInt(s.Value)
                eq.Add(b)
                i += 1
            Next

            BuildEQ()
            ' No matching groups leaves an empty list, which rebuilds an empty table and switches
            ' the control off.
            cEnabled.Checked = eq.Count > 0
        End Set
    End Property

    Private fErr As Boolean = False
    ''' <summary>
    ''' Discards and recreates every band control from eq, then checks each frequency against
    ''' maxfreq; callers must update eq first because nothing is read back from the old controls.
    ''' </summary>
    Private Sub BuildEQ()
        fErr = False
        With tEQ
            .Padding = New Padding(0)
            .SuspendLayout()
            .Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            Me.WndProc(Message.Create(.Handle, 11, CType(0, IntPtr), IntPtr.Zero)) 'заморозка
            .AutoScroll = False
            Dim eqc As eqGainctl = Nothing

            'dispose и remove all
            For Each ctl As Control In .Controls.Cast(Of Control)().ToList()
                ' Iterates a copy, because disposing a child removes it from the Controls
                ' collection being enumerated.
                ctl.Dispose()
            Next
            tt.RemoveAll()
            .Controls.Clear()

            'build
            .ColumnCount = eq.Count + 1
            .ColumnStyles.Clear()
            Dim ctlW As Integer = 3
            For i As Integer = 1 To eq.Count
                eqc = New eqGainctl
                eqc.Anchor = AnchorStyles.Bottom Or AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                ' The 1-based Tag is how EqUPD and gSize find the band a control belongs to.
                eqc.Tag = i

                eqc.Label = i

                eqc.Margin = New Padding(0)
                eqc.eqGain = eq(i - 1).Gain
                eqc.eqFrequency = eq(i - 1).Freq
                eqc.eqQfactor = eq(i - 1).Bw
                eqc.eqMaxFreq = maxfreq
                ' Only flags the problem here; the dialog comes later from Timer1_Tick, after the
                ' table is rebuilt.
                If eq(i - 1).Freq > maxfreq Then fErr = True

                tt.SetToolTip(eqc.nQ, "Q factor (""добротность"")")
                tt.SetToolTip(eqc.nFreq, "Частота полосы эквалайзера (Hz)" & vbCrLf & "* Частота полосы не должна превышать 1/2 от частоты дискретизации аудио формата!")
                tt.SetToolTip(eqc.lQ, "Q factor (""добротность"")")
                tt.SetToolTip(eqc.lHZ, "Частота полосы эквалайзера (Hz)" & vbCrLf & "* Частота полосы не должна превышать 1/2 от частоты дискретизации аудио формата!")
                tt.SetToolTip(eqc.Button1, "Показать / скрыть дополнительные настройки полосы")


                AddHandler eqc.EQParameterChanged, AddressOf EqUPD
                .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                .Controls.Add(eqc, i - 1, 0)
                AddHandler eqc.WidthChanged, AddressOf gSize
            Next
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))

            .Height = GroupBox1.Height - .Top - 8
            .ResumeLayout()
            If Not IsNothing(eqc) Then
                Dim r = eqc.Bounds
                Dim s As New Size
                ' If the last band's right edge plus 52 pixels of slack is wider than the panel,
                ' horizontal scrolling is turned on and each band is made shorter by the scrollbar
                ' height so it fits.
                s.Width = r.Right + 52 'я не в курсе как размер шрифта англ/рус грузится..
                If s.Width > .Width Then
                    s.Height = 0
                    s.Width += SystemInformation.VerticalScrollBarWidth
                    .AutoScrollMinSize = s
                    .AutoScroll = True
                    Dim re = eqc.Size
                    re.Height -= SystemInformation.HorizontalScrollBarHeight
                    Dim x As Control
                    For i As Integer = 0 To eq.Count - 1
                        x = .GetControlFromPosition(i, 0)
                        x.Anchor = AnchorStyles.Left Or AnchorStyles.Right
                        x.Size = re
                    Next
                End If
            End If
            Me.WndProc(Message.Create(.Handle, 11, CType(1, IntPtr), IntPtr.Zero)) 'разморозка
            .Refresh()
            ' The timer runs one tick per rebuild and then turns itself off.
            Timer1.Enabled = True 'таймер при котором проверяется fErr
            RaiseEvent ParametersChanged(Me, New EventArgs)
        End With
    End Sub

    ''' <summary>
    ''' Copies a band control's current values back into eq; every rebuild depends on these values
    ''' being current.
    ''' </summary>
    Private Sub EqUPD(sender As Object, e As EventArgs)
        Dim eqc As eqGainctl
        Try
            eqc = CType(sender, eqGainctl)
        Catch ex As Exception
            Exit Sub
        End Try

        With eq(eqc.Tag - 1)
            .Gain = eqc.eqGain
            .Freq = eqc.eqFrequency
            .Bw = eqc.eqQfactor
        End With

        If pEnabled Then
            RaiseEvent ParametersChanged(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' When one band control changes width, every other band is set back to width 40, so only the
    ''' one that raised the event stays at its new size.
    ''' </summary>
    Private Sub gSize(sender As Object, e As EventArgs)
        Dim eqc As eqGainctl
        For i As Integer = 0 To eq.Count - 1
            eqc = CType(Me.tEQ.GetControlFromPosition(i, 0), eqGainctl)
            If sender.tag <> eqc.Tag Then
                eqc.Width = 40
            End If
        Next
    End Sub

    Private Sub ResetBand(sender As Object, e As EventArgs)
        Dim c As TrackBar = CType(Me.tEQ.GetControlFromPosition(sender.tag - 1, 0), TrackBar)
        c.Value = 0
        If pEnabled Then
            RaiseEvent ParametersChanged(Me, New EventArgs)
        End If
    End Sub

    Private Sub soxEQcontrol_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BuildEQ()
    End Sub

    Private Sub cEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles cEnabled.CheckedChanged
        RaiseEvent ParametersChanged(Me, New EventArgs)
        ' Enables or disables each band control and the toolbar to match the checkbox.
        For Each C As Object In tEQ.Controls
            C.Enabled = cEnabled.Checked
        Next

        ToolStrip1.Enabled = cEnabled.Checked
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Dim s As String = Parameters
        ' Allows at most 16 bands; the new band gets DefFreq(count) with the new count, which is
        ' i/count = 1, so it starts at maxfreq.
        If eq.Count < 16 Then
            eq.Add(New eqband)
            eq(eq.Count - 1).Freq = DefFreq(eq.Count)
        End If
        BuildEQ()
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        ' At least one band is always kept.
        If eq.Count > 1 Then eq.RemoveAt(eq.Count - 1)
        BuildEQ()
    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        Try
            For i As Integer = 1 To eq.Count
                ' Resets every band to the spread from DefFreq without touching gains or widths.
                eq(i - 1).Freq = DefFreq(i)
            Next
        Catch ex As Exception
        End Try
        BuildEQ()
    End Sub

    Private _param As String
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Turning the timer off first means the warning appears once per rebuild, not on every
        ' tick.
        Timer1.Enabled = False
        If fErr AndAlso pEnabled Then
            If MessageBox.Show(
                    "Параметры эквалайзера не совместимы с текущим форматом аудиосигнала." & vbCrLf & _
                    "Максимально допустимая частота полосы эквалайзера не должна превышать 1/2 от частоты дискретизации аудиоформата." & vbCrLf & _
                    "Выполнить сброс частот?", "BelviNia", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation
                ) = Windows.Forms.DialogResult.Yes Then
                Dim eqc As eqGainctl
                ' On Yes, each band's frequency in eq is reset and copied straight into its
                ' existing control, without a rebuild.
                For i As Integer = 0 To eq.Count - 1
                    eq(i).Freq = DefFreq(i + 1)
                    eqc = CType(Me.tEQ.GetControlFromPosition(i, 0), eqGainctl)
                    eqc.eqFrequency = eq(i).Freq
                Next

            End If
        End If
    End Sub
End Class
End Namespace
