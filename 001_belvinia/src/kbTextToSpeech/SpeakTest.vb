' Keeps one lazily created speech synthesizer for quick test readings, plus a context menu that
' sets speed and pitch, stops speech or restarts the engine. Speak builds the synthesizer from the
' current TTS settings on first use. Reset disposes an existing one when forced or when the engine
' or API setting has changed, so the next Speak rebuilds it. Speed and pitch live in ns and np and
' are mirrored to the DicEd settings. StatusUpdate tells listeners when speech starts and ends.
Namespace belvinia.kbTextToSpeech
Public Module SpeakTest
    Private WithEvents tSpeed As ToolStripComboBox
    Private WithEvents tPitch As ToolStripComboBox
    Private WithEvents tMute As ToolStripMenuItem
    Private WithEvents tReset As ToolStripMenuItem
    Public WithEvents SpeakTestSettingsMenu As ContextMenuStrip

    ''' <summary>
    ''' True only for the API 0 synthesizer; it tells Speak to cancel running speech before starting
    ''' new text.
    ''' </summary>
    Private SpkNeedCancel As Boolean = False
    Private WithEvents TTS As IkbTTSSynth
    ''' <summary>
    ''' Pitch and speed sent with each plain-text Speak; the constructor overwrites them from
    ''' settings.
    ''' </summary>
    Private np As Integer = 100, ns As Integer = 120
    ''' <summary>
    ''' Engine name and API the current TTS was built with; Reset compares them against settings to
    ''' detect a change.
    ''' </summary>
    Private Eng As String

    Private Api As Integer

    Public Event StatusUpdate(Speaking As Boolean)
    Private SuppresUpd As Boolean = False

    ''' <summary>
    ''' Runs once, before the module is first used: it loads speed and pitch from settings and then
    ''' builds the menu. Assigning Text to each combo box raises TextChanged, which passes through
    ''' nSpeed and nPitch and so stores the clamped values back.
    ''' </summary>
    Sub New()
        ns = SettingsContainer.Settings.DicEd.SpeakSpeed
        np = SettingsContainer.Settings.DicEd.SpeakPitch

        SpeakTestSettingsMenu = New ContextMenuStrip
        tSpeed = New ToolStripComboBox
        ' The listed choices run from 50 to 200 in steps of 10, but typed values are also accepted
        ' and nSpeed clamps them to 30..500.
        tSpeed.Items.AddRange({"50", "60", "70", "80", "90", "100", "110", "120", "130", "140", "150", "160", "170", "180", "190", "200"})
        tSpeed.Name = "tSpeed"
        tSpeed.Size = New Size(121, 23)
        tSpeed.Text = ns
        tPitch = New ToolStripComboBox
        tPitch.Items.AddRange({"50", "60", "70", "80", "90", "100", "110", "120", "130", "140", "150", "160", "170", "180", "190", "200"})
        tPitch.Name = "tPitch"
        tPitch.Size = New Size(121, 23)
        tPitch.Text = np

        tMute = New ToolStripMenuItem("Остановить чтение")
        tMute.Image = My.Resources.AudioMute
        tMute.ToolTipText = "Остановить чтение"
        tReset = New ToolStripMenuItem("Перезапуск движка")
        tReset.Image = My.Resources.Refresh
        tReset.ToolTipText = "Перезапустить голосовой движок"

        With SpeakTestSettingsMenu
            .Items.Add(tMute)
            ' Disabled plain items act as captions above the combo boxes.
            .Items.Add("Скорость").Enabled = False
            .Items.Add(tSpeed)
            .Items.Add(New ToolStripSeparator)
            .Items.Add("Тембр").Enabled = False
            .Items.Add(tPitch)
            .Items.Add(New ToolStripSeparator)
            .Items.Add(tReset)
        End With
    End Sub

    ''' <summary>
    ''' Clamps to 30..500 and persists the result; for example 20 becomes 30 and 600 becomes 500.
    ''' </summary>
    Friend Property nPitch As Integer
        Get
            Return np
        End Get
        Set(value As Integer)
            If value < 30 Then
                np = 30
            ElseIf value > 500 Then
                np = 500
            Else
                np = value
            End If
            SettingsContainer.Settings.DicEd.SpeakPitch = np
        End Set
    End Property
    Friend Property nSpeed As Integer
        Get
            Return ns
        End Get
        Set(value As Integer)
            If value < 30 Then
                ns = 30
            ElseIf value > 500 Then
                ns = 500
            Else
                ns = value
            End If
            SettingsContainer.Settings.DicEd.SpeakSpeed = ns
        End Set
    End Property

    Friend Sub Reset(Optional forced As Boolean = False)
        If TTS Is Nothing Then Exit Sub
        ' The engine is rebuilt on demand, so disposing here only makes the next Speak create a
        ' fresh one from current settings; nothing happens if none exists yet.
        If (forced OrElse Not Eng = SettingsContainer.Settings.TTS.Engine) Or Not Api = SettingsContainer.Settings.TTS.API Then
            TTS.Cancel()
            TTS.Dispose()
            TTS = Nothing
        End If
    End Sub
    Public Sub Speak(text As String)
        If TTS Is Nothing Then
            ' API 0 selects the kbTTSDotNet wrapper and any other value the SpeechLib one.
            If SettingsContainer.Settings.TTS.API = 0 Then
                SpkNeedCancel = True
                TTS = New kbTTSDotNet
            Else
                SpkNeedCancel = False
                TTS = New kbTTSSpeechLib
            End If
            TTS.SetVoice(SettingsContainer.Settings.TTS.Engine)
            ' Remembered so that Reset can notice later changes to the settings.
            Eng = SettingsContainer.Settings.TTS.Engine
            Api = SettingsContainer.Settings.TTS.API
        End If
        Dim evUpd = True
        If SpkNeedCancel AndAlso TTS.Speaking Then TTS.Cancel()
        ' With XML layout the text is passed unchanged and speed and pitch are not applied, which
        ' is why the menu disables their boxes in that mode. Otherwise engine tags carry them: ns
        ' 120 and np 100 with "hello" give "\absspeed{120}\abspitch{100} hello".
        If SettingsContainer.Settings.TTS.XMLLayout Then
            TTS.Speak(text, False)
        Else
            TTS.Speak("\absspeed{" & ns & "}\abspitch{" & np & "} " & text, False)
        End If
        If evUpd Then RaiseEvent StatusUpdate(True)
    End Sub

    ''' <summary>
    ''' Cancels current speech but keeps the synthesizer; the end is reported through TTS.Complete.
    ''' </summary>
    Public Sub Shutup()
        If TTS IsNot Nothing Then
            TTS.Cancel()
        End If
    End Sub

    Public ReadOnly Property Speaking As Boolean
        Get
            Return Not TTS Is Nothing AndAlso TTS.Speaking
        End Get
    End Property

    ''' <summary>
    ''' Converting non-numeric text to Integer throws, and the empty Catch ignores it, so partial
    ''' typing leaves the last valid value in place.
    ''' </summary>
    Private Sub tSpeed_TextUpdate(sender As Object, e As EventArgs) Handles tSpeed.TextChanged
        Try
            nSpeed = tSpeed.Text
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tPitch_TextUpdate(sender As Object, e As EventArgs) Handles tPitch.TextChanged
        Try
            nPitch = tPitch.Text
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Signals the end of speech unless SuppresUpd is set.
    ''' </summary>
    Private Sub TTS_Complete(Success As Boolean) Handles TTS.Complete
        If SuppresUpd Then Exit Sub
        RaiseEvent StatusUpdate(False)
    End Sub

    ''' <summary>
    ''' Refreshes item states each time the menu opens; Stop is enabled only while speech is
    ''' running.
    ''' </summary>
    Private Sub SpeakTestSettingsMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles SpeakTestSettingsMenu.Opening
        tSpeed.Enabled = Not SettingsContainer.Settings.TTS.XMLLayout
        tPitch.Enabled = Not SettingsContainer.Settings.TTS.XMLLayout
        tMute.Enabled = Not TTS Is Nothing AndAlso TTS.Speaking
    End Sub

    Private Sub tMute_Click(sender As Object, e As EventArgs) Handles tMute.Click
        Shutup()
    End Sub

    Private Sub tReset_Click(sender As Object, e As EventArgs) Handles tReset.Click
        Reset(True)
    End Sub

End Module
End Namespace
