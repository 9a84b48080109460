' Builds a grid editor for a speech style preset, with one row of controls per style and a nested
' grid of punctuation pauses below it. Assigning Preset throws away the previous controls and lays
' out new ones for that preset. n_ValueChanged and p_ValueChanged write control edits back into
' the styles and pauses. Preset_PropertyChanged copies style property changes into the matching
' row. The fields sc, pc, DynControls and SuppressControlEvents hold the state that the rebuild
' and these handlers share.
Imports belvinia.userinterface

Namespace belvinia
Friend Class SpeechStyleControl2
  ''' <summary>
  ''' Maps each style to the controls in its row, so a style property change can find the control it
  ''' must update.
  ''' </summary>
  Dim sc As New StyleUI.KeyedCollection(Of kbTextToSpeech.SpeechStyle, StyleUI.StyleControls)
  Dim pc As StyleUI.PunctuationPauseControls

  ''' <summary>
  ''' Adds a thin 3D-bordered label that spans every column, as a horizontal rule. It is added
  ''' without a cell position, so the table puts it in the next free cell. It is recorded in
  ''' DynControls so the next rebuild disposes it.
  ''' </summary>
  Private Sub Separator(tab As TableLayoutPanel)
    Dim s0 As New Label With {.Text = "", .AutoSize = False,
                              .Height = 2, .Width = 2,
                              .Anchor = AnchorStyles.Left Or AnchorStyles.Right,
                              .Margin = New Padding(3),
                              .BorderStyle = BorderStyle.Fixed3D}
    tab.SetColumnSpan(s0, tab.ColumnCount)
    tab.Controls.Add(s0)

    DynControls.Add(s0)
  End Sub


  Dim _Preset As kbTextToSpeech.SpeechStylePreset
  ''' <summary>
  ''' Collects the controls created for the current preset, so a later preset switch can dispose
  ''' them all.
  ''' </summary>
  Dim DynControls As New List(Of Control)
  Friend Cont As New SpeechStyleAnnounceContextMenu

  Friend Property Preset As kbTextToSpeech.SpeechStylePreset
    Get
      Return _Preset
    End Get
    Set(value As kbTextToSpeech.SpeechStylePreset)
      ' Assigning the same instance again does nothing, which avoids a costly rebuild.
      If Not Object.ReferenceEquals(value, _Preset) Then
        ' Stays True for the whole rebuild, so values loaded into new controls are not written
        ' back into the styles.
        SuppressControlEvents = True

        If sc IsNot Nothing Then
          For Each c In sc : c.Dispose() : Next
          sc.Clear()
        End If

        For Each c In DynControls : c.Dispose() : Next
        DynControls.Clear()

        sc = StyleUI.GetStyleControls(value, ToolTip1, Cont)
        pc = New StyleUI.PunctuationPauseControls(value.Pauses, ToolTip1, 50)

        For Each c In sc
          DynControls.Add(c.AfterSilence)
          DynControls.Add(c.ForeSilence)
          DynControls.Add(c.ForeAnnounce)
          DynControls.Add(c.AfterAnnounce)
          DynControls.Add(c.Pitch)
          DynControls.Add(c.Speed)
          DynControls.Add(c.Title)
        Next

        If pc IsNot Nothing Then
          For Each c In pc.AllControls
            DynControls.Add(c)
          Next
        End If

        ' Row 0 gets the eight header controls and row 1 gets a separator, so style rows start at
        ' 2.
        tabStyles.SuspendLayout()
        tabStyles.Controls.Clear()
        tabStyles.RowStyles.Clear()
        tabStyles.GrowStyle = TableLayoutPanelGrowStyle.AddRows
        tabStyles.RowCount = 1
        tabStyles.RowStyles.Add(New RowStyle(SizeType.AutoSize))

        With tabStyles.Controls
          .Add(Placeholder)
          .Add(p1)
          .Add(p2)
          .Add(p3)
          .Add(p4)
          .Add(p5)
          .Add(p6)
          .Add(p7)
        End With

        Separator(tabStyles)
        Dim globalRowIndex As Integer = 2 'Строка после расставления названий вертикальных и горизонтальных заголовков
        For Each c In sc
          tabStyles.Controls.Add(c.Title, 0, globalRowIndex)
          tabStyles.Controls.Add(c.Relative, 1, globalRowIndex)
          tabStyles.Controls.Add(c.Speed, 2, globalRowIndex)
          tabStyles.Controls.Add(c.Pitch, 3, globalRowIndex)
          tabStyles.Controls.Add(c.ForeSilence, 4, globalRowIndex)
          tabStyles.Controls.Add(c.ForeAnnounce, 5, globalRowIndex)
          tabStyles.Controls.Add(c.AfterAnnounce, 6, globalRowIndex)
          tabStyles.Controls.Add(c.AfterSilence, 7, globalRowIndex)
          ' Adds one extra separator after the style placed at row 7. For example, the sixth style
          ' sits at row 7, the separator takes row 8, and the seventh style moves to row 9.
          If globalRowIndex = 7 Then
            Separator(tabStyles)
            globalRowIndex += 1
          End If
          globalRowIndex += 1
        Next
        Separator(tabStyles)
        globalRowIndex += 1
        tabPauses.SuspendLayout()
        tabPauses.Controls.Clear()
        tabPauses.RowStyles.Clear()
        tabPauses.RowCount = 1
        tabPauses.GrowStyle = TableLayoutPanelGrowStyle.AddRows
        ' Takes eight label and value pairs from pc. Labels and NumUpDowns need at least eight
        ' entries each.
        For u = 0 To 7
          tabPauses.Controls.Add(pc.Labels(u))
          tabPauses.Controls.Add(pc.NumUpDowns(u))
        Next
        ' The pause grid spans columns 2 to 7 of the row after the last separator, and its caption
        ' sits in column 0.
        tabStyles.SetColumnSpan(tabPauses, 6)
        tabStyles.Controls.Add(tabPauses, 2, globalRowIndex)
        Placeholder2.Text = "Паузы"
        tabStyles.Controls.Add(Placeholder2, 0, globalRowIndex)
        Placeholder2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        tabPauses.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        tabPauses.Size = New Size(10, 10)
        tabPauses.AutoSize = True
        tabPauses.ResumeLayout(True)
        tabStyles.ResumeLayout()
        tabPauses.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single

        If _Preset IsNot Nothing Then RemoveHandler Preset.PropertyChanged, AddressOf Preset_PropertyChanged
        _Preset = value

        ' Refreshes the controls from the new preset before edit events are allowed through again.
        Preset_PropertyChanged(Preset, "")

        SuppressControlEvents = False
      End If
    End Set
  End Property

  ''' <summary>
  ''' Ignores senders that are not styles shown in this grid. Property names with no matching Case
  ''' are also ignored.
  ''' </summary>
  Private Sub Preset_PropertyChanged(sender As Object, PropertyName As String)
    Dim ps = TryCast(sender, kbTextToSpeech.SpeechStyle)
    If ps Is Nothing Then Exit Sub
    If Not sc.Contains(ps) Then Exit Sub

    Select Case PropertyName
      Case "PauseBefore"
        sc.Item(ps).ForeSilence.Value = ps.ForeSilence

      Case "AnnounceBefore"
        sc.Item(ps).ForeAnnounce.Text = ps.ForeAnnounce

      Case "IsRelative"
        sc.Item(ps).Relative.Checked = ps.IsRelative

      Case "Speed"
        sc.Item(ps).Speed.Value = ps.Speed

      Case "Pitch"
        sc.Item(ps).Pitch.Value = ps.Pitch

      Case "AnnounceAfter"
        sc.Item(ps).AfterAnnounce.Text = ps.AfterAnnounce

      Case "PauseAfter"
        sc.Item(ps).AfterSilence.Value = ps.AfterSilence
    End Select
  End Sub

  ''' <summary>
  ''' Each editable control's Tag is indexed: item 0 is its style, item 1 is a code for which
  ''' property it edits, and item 2 (code 6 only) is its row's StyleControls. Codes 0 to 5 are fore
  ''' silence, fore announce, speed, pitch, after announce and after silence.
  ''' </summary>
  Private Sub n_ValueChanged(sender As Object, e As System.EventArgs)
    If SuppressControlEvents Then Return
    If Preset Is Nothing Then Exit Sub

    Dim pa = DirectCast(sender, Control)
    Dim Style As kbTextToSpeech.SpeechStyle = pa.Tag(0)
    Dim ControlType As Integer = pa.Tag(1)

    Select Case ControlType
      Case 0
        Style.ForeSilence = CType(sender, NumericUpDownCustomFormat).Value
      Case 1
        Style.ForeAnnounce = CType(sender, TextBox).Text
      Case 2
        Style.Speed = CType(sender, NumericUpDownCustomFormat).Value
      Case 3
        Style.Pitch = CType(sender, NumericUpDownCustomFormat).Value
      Case 4
        Style.AfterAnnounce = CType(sender, TextBox).Text
      Case 5
        Style.AfterSilence = CType(sender, NumericUpDownCustomFormat).Value
      Case 6
        ' Code 6 needs the style to be a SpeechStyleRelative. The row is then told the new
        ' relative state through UpdateRelative.
        CType(Style, kbTextToSpeech.SpeechStyleRelative).IsRelative = CType(sender, CheckBox).Checked
        ' This local sc hides the sc field and refers only to the sender's row.
        Dim sc As StyleUI.StyleControls = pa.Tag(2)
        sc.UpdateRelative(CType(sender, CheckBox).Checked)
    End Select
  End Sub

  ''' <summary>
  ''' The Tag of each pause control is its punctuation key, and the value goes to the matching field
  ''' of Preset.Pauses. Any other tag is ignored.
  ''' </summary>
  Private Sub p_ValueChanged(sender As Object, e As System.EventArgs)
    Dim pup = TryCast(sender, NumericUpDownCustomFormat)
    If pup Is Nothing Then Exit Sub

    Select Case pup.Tag
      Case "."
        Preset.Pauses.Dot = pup.Value
      Case "!"
        Preset.Pauses.Excl = pup.Value
      Case "?"
        Preset.Pauses.Quest = pup.Value
      Case ","
        Preset.Pauses.Comma = pup.Value
      Case ";"
        Preset.Pauses.Semicol = pup.Value
      Case ":"
        Preset.Pauses.Colon = pup.Value
      Case "…"
        Preset.Pauses.Ellip = pup.Value
      Case "emptyline"
        Preset.Pauses.EmptyLine = pup.Value
    End Select
  End Sub

  ''' <summary>
  ''' Set only while the Preset setter rebuilds the grid.
  ''' </summary>
  Dim SuppressControlEvents As Boolean = False
  ''' <summary>
  ''' Disposes the style row controls that sc still holds when the form goes away.
  ''' </summary>
  Private Sub SpeechStyleControl2_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    If sc IsNot Nothing Then
      For Each c In sc : c.Dispose() : Next
      sc.Clear()
    End If
  End Sub


  Private Sub p7_Click(sender As Object, e As EventArgs)

  End Sub


End Class
End Namespace
