' Edits a speech style preset by generating editor controls for its styles and punctuation pauses
' and placing them into fixed cells of several table panels. Assigning Preset tears down the
' previous generated controls, builds new ones through StyleUI and PunctuationPauseControls, lays
' them out, then re-enables editing. Edits are written back by n_ValueChanged and p_ValueChanged,
' which find their target through each control's Tag. Preset_PropertyChanged pushes style changes
' into the matching controls. The SuppressControlEvents flag blocks write-back while controls are
' rebuilt, and buttons open one secondary form that shows the same preset.
Imports belvinia.StyleUI
Imports belvinia.userinterface

Namespace belvinia
Class SpeechStyleControl3

    ''' <summary>
    ''' Keyed by style, but also read by position: indexes 0, 2 to 9 and 11 are used, so the
    ''' collection must hold at least twelve entries in a fixed order.
    ''' </summary>
    Private sc As New KeyedCollection(Of kbTextToSpeech.SpeechStyle, StyleUI.StyleControls)
    Private pc As StyleUI.PunctuationPauseControls
    Private _Preset As kbTextToSpeech.SpeechStylePreset
    ''' <summary>
    ''' Every generated control goes here so the next preset assignment can find it and remove it
    ''' from the tables.
    ''' </summary>
    Private DynControls As New List(Of Control)

    Friend Cont As New SpeechStyleAnnounceContextMenu
    ''' <summary>
    ''' Starts True so value changes fired before any preset is assigned are not written back.
    ''' </summary>
    Private SuppressControlEvents As Boolean = True

    ''' <summary>
    ''' Adds a thin sunken label spanning every column as a horizontal rule. It is tracked in
    ''' DynControls so a preset change removes it.
    ''' </summary>
    Private Sub Separator(ByVal tab As TableLayoutPanel)
        Dim NewSeparator As New Label
        With NewSeparator
            .Text = ""
            .AutoSize = False
            .Height = 2
            .Width = 2
            .Anchor = AnchorStyles.Left Or AnchorStyles.Right
            .Margin = New Padding(3)
            .BorderStyle = BorderStyle.Fixed3D
        End With
        tab.SetColumnSpan(NewSeparator, tab.ColumnCount)
        tab.Controls.Add(NewSeparator)
        DynControls.Add(NewSeparator)
    End Sub

    Friend Property Preset As kbTextToSpeech.SpeechStylePreset
        Get
            Return _Preset
        End Get
        Set(ByVal value As kbTextToSpeech.SpeechStylePreset)
            ' Assigning the same instance again keeps the existing controls instead of disposing
            ' and rebuilding them.
            If ReferenceEquals(value, _Preset) Then Exit Property
            ' While onethread is False, the Suspend/ResumeLayout calls below are skipped, so each
            ' Add triggers its own layout pass.
            Dim onethread As Boolean = False

            'убираем старые элементы
            SuppressControlEvents = True
            ' A generated control may sit in any of these tables, so removal is tried on each.
            For Each c As Control In DynControls
                tabstyles1.Controls.TryRemove(c)
                tabStyles2.Controls.TryRemove(c)
                tabPauses.Controls.TryRemove(c)
            Next
            DynControls.Clear()

            'получаем новые стили
            For Each s As StyleControls In sc
                s.Dispose()
            Next

            If pc IsNot Nothing Then
                pc.Dispose()
                pc = Nothing
            End If
            ' The tooltip and the Cont context menu are handed to the factory, so the new controls
            ' share them with this control.
            sc = StyleUI.GetStyleControls(value, ToolTip1, Cont)
            pc = New PunctuationPauseControls(value.Pauses, ToolTip1, 50)

            ' Only these seven controls per style are tracked for later removal.
            For Each s As StyleControls In sc
                DynControls.Add(s.AfterSilence)
                DynControls.Add(s.ForeSilence)
                DynControls.Add(s.ForeAnnounce)
                DynControls.Add(s.AfterAnnounce)
                DynControls.Add(s.Pitch)
                DynControls.Add(s.Speed)
                DynControls.Add(s.Title)
            Next
            For Each c As Control In pc.AllControls
                DynControls.Add(c)
            Next

            If onethread Then tabstyles1.SuspendLayout()
            ' Styles at indexes 2 to 5 fill rows 1 to 4; for example, i = 0 puts sc(2) in row 1,
            ' with fore silence, speed, pitch and after silence in columns 1 to 4. Row 0 and
            ' column 0 are not filled here.
            For i As Integer = 0 To 3
                tabstyles1.Controls.Add(sc(i + 2).ForeSilence, 1, i + 1)
                tabstyles1.Controls.Add(sc(i + 2).Speed, 2, i + 1)
                tabstyles1.Controls.Add(sc(i + 2).Pitch, 3, i + 1)
                tabstyles1.Controls.Add(sc(i + 2).AfterSilence, 4, i + 1)
            Next
            If onethread Then tabstyles1.ResumeLayout()

            If onethread Then tabStyles2.SuspendLayout()
            ' The same layout for styles at indexes 6 to 9 on the second table.
            For i As Integer = 0 To 3
                tabStyles2.Controls.Add(sc(i + 6).ForeSilence, 1, i + 1)
                tabStyles2.Controls.Add(sc(i + 6).Speed, 2, i + 1)
                tabStyles2.Controls.Add(sc(i + 6).Pitch, 3, i + 1)
                tabStyles2.Controls.Add(sc(i + 6).AfterSilence, 4, i + 1)
            Next
            If onethread Then tabStyles2.ResumeLayout()

            If onethread Then tabPauses.SuspendLayout()
            ' No cell is given, so the eight label/spinner pairs take the next free cells in the
            ' table's flow order.
            For i As Integer = 0 To 7
                tabPauses.Controls.Add(pc.Labels(i))
                tabPauses.Controls.Add(pc.NumUpDowns(i))
            Next
            If onethread Then tabPauses.ResumeLayout()

            If onethread Then TableLayoutPanel4.SuspendLayout()

            ' Announce text boxes are shown for only two styles, index 0 in row 1 and index 11 in
            ' row 2.
            TableLayoutPanel4.Controls.Add(sc(0).ForeAnnounce, 1, 1)
            TableLayoutPanel4.Controls.Add(sc(0).AfterAnnounce, 2, 1)
            TableLayoutPanel4.Controls.Add(sc(11).ForeAnnounce, 1, 2)
            TableLayoutPanel4.Controls.Add(sc(11).AfterAnnounce, 2, 2)

            If onethread Then TableLayoutPanel4.ResumeLayout()

            'апдейтим контролы
            If _Preset IsNot Nothing Then RemoveHandler Preset.PropertyChanged, AddressOf Preset_PropertyChanged
            _Preset = value
            Preset_PropertyChanged(Preset, "")
            ' Events are re-enabled only after every control is placed and the preset stored, so
            ' the rebuild itself writes nothing back.
            SuppressControlEvents = False
        End Set
    End Property

    ''' <summary>
    ''' Ignores senders that are not a SpeechStyle or not in the current collection. Notification
    ''' names differ from field names, for example "PauseBefore" updates ForeSilence.
    ''' </summary>
    Private Sub Preset_PropertyChanged(ByVal sender As Object, ByVal PropertyName As String)
        Dim ss As kbTextToSpeech.SpeechStyle = TryCast(sender, kbTextToSpeech.SpeechStyle)
        If ss Is Nothing Then Return
        If Not sc.Contains(ss) Then Return

        Select Case PropertyName
            Case "PauseBefore"
                sc(ss).ForeSilence.Value = ss.ForeSilence
            Case "AnnounceBefore"
                sc(ss).ForeAnnounce.Text = ss.ForeAnnounce
            Case "IsRelative"
                sc(ss).Relative.Checked = ss.IsRelative
            Case "Speed"
                sc(ss).Speed.Value = ss.Speed
            Case "Pitch"
                sc(ss).Pitch.Value = ss.Pitch
            Case "AnnounceAfter"
                sc(ss).AfterAnnounce.Text = ss.AfterAnnounce
            Case "PauseAfter"
                sc(ss).AfterSilence.Value = ss.AfterSilence
        End Select
    End Sub

    Private Sub n_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If SuppressControlEvents Then Exit Sub
        If Preset Is Nothing Then Exit Sub

        Dim ctrl As Control = sender
        ' Tag holds an array: item 0 is the target style, item 1 a field code from 0 to 6, and for
        ' the check box, item 2 its StyleControls. For example, code 3 writes the spinner value to
        ' Pitch.
        Dim ss As kbTextToSpeech.SpeechStyle = ctrl.Tag(0)
        Dim strname As Integer = ctrl.Tag(1)
        Select Case strname
            Case 0
                ss.ForeSilence = CType(sender, NumericUpDownCustomFormat).Value
            Case 1
                ss.ForeAnnounce = CType(sender, TextBox).Text
            Case 2
                ss.Speed = CType(sender, NumericUpDownCustomFormat).Value
            Case 3
                ss.Pitch = CType(sender, NumericUpDownCustomFormat).Value
            Case 4
                ss.AfterAnnounce = CType(sender, TextBox).Text
            Case 5
                ss.AfterSilence = CType(sender, NumericUpDownCustomFormat).Value
            Case 6
                ' The relative flag exists only on SpeechStyleRelative, so only such styles may
                ' carry code 6.
                DirectCast(ss, kbTextToSpeech.SpeechStyleRelative).IsRelative = CType(sender, CheckBox).Checked
                ' Any failure while refreshing the linked controls is swallowed; the flag set
                ' above stays applied.
                Try
                    Dim sc As StyleControls = ctrl.Tag(2)
                    sc.UpdateRelative(CType(sender, CheckBox).Checked)
                Catch ex As Exception
                End Try
        End Select

    End Sub

    ''' <summary>
    ''' Tag carries the punctuation mark, or "emptyline" for blank lines. These spinners exist only
    ''' after a preset is assigned, so Preset is set whenever this runs unsuppressed.
    ''' </summary>
    Private Sub p_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If SuppressControlEvents Then Exit Sub

        Dim p As NumericUpDownCustomFormat = TryCast(sender, NumericUpDownCustomFormat)
        If p Is Nothing Then Exit Sub

        Select Case p.Tag
            Case "."
                Preset.Pauses.Dot = p.Value
            Case "!"
                Preset.Pauses.Excl = p.Value
            Case "?"
                Preset.Pauses.Quest = p.Value
            Case ","
                Preset.Pauses.Comma = p.Value
            Case ";"
                Preset.Pauses.Semicol = p.Value
            Case ":"
                Preset.Pauses.Colon = p.Value
            Case "…"
                Preset.Pauses.Ellip = p.Value
            Case "emptyline"
                Preset.Pauses.EmptyLine = p.Value
        End Select
    End Sub

    Private Sub SpeechStyleControl2_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If sc IsNot Nothing Then
            For Each s As StyleControls In sc
                s.Dispose()
            Next
            sc.Clear()
        End If
        ' f is cleared before Close. Because f is WithEvents, clearing it detaches f_FormClosed,
        ' so the form is not disposed twice.
        If f IsNot Nothing Then
            Dim ff As frmSpeechStyle = f
            f = Nothing
            ff.Close()
            ff.Dispose()
        End If
    End Sub

    Private Sub p7_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub


#Region "Расширенная таблица стилей"

    ''' <summary>
    ''' Handlers of ShowFullTable fill these values; StyleName goes into the window title.
    ''' </summary>
    Public Class ShowFullTableEventargs
        Inherits EventArgs
        Public Property StyleName As String
        Public Property PresetName As String
    End Class

    Public Event ShowFullTable(ByVal sender As Object, ByVal e As ShowFullTableEventargs)
    ''' <summary>
    ''' At most one secondary form is held; WithEvents lets its FormClosed be handled.
    ''' </summary>
    Dim WithEvents f As frmSpeechStyle

    ''' <summary>
    ''' Both buttons share this handler. If a window is already open it is shown and activated;
    ''' otherwise a new one is built.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click
        If f IsNot Nothing Then
            f.Visible = True
            f.Activate()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Dim ea As New ShowFullTableEventargs
        RaiseEvent ShowFullTable(Me, ea)
        f = New frmSpeechStyle
        f.Text = "Таблица стилей: " & ea.StyleName

        ' The new form is given this control's Preset reference, so edits in either window change
        ' the same object.
        f.SpeechStyleControl21.Preset = Preset

        f.StartPosition = FormStartPosition.CenterParent
        f.Show(Me.ParentForm)
        Me.Cursor = DefaultCursor
    End Sub

    ''' <summary>
    ''' Clearing f makes the next button click build a fresh form.
    ''' </summary>
    Private Sub f_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles f.FormClosed
        f.Dispose()
        f = Nothing
    End Sub
#End Region

End Class
End Namespace
