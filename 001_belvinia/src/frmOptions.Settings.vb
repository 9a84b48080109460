Imports System.IO

Namespace belvinia
''' <summary>
''' The options window works on a copy of the settings (Settings): its controls are bound to the
''' copy through SetBinder, and OK/Apply copy it back to SettingsContainer.Settings and save
''' settings.xml; Cancel drops it. The tree shows one page (optpanelN) at a time, by the node's Tag.
''' </summary>
Partial Friend Class frmOptions
    ''' <summary>
    ''' Each binding pairs a control property with a member of the working copy. LoadControls ends
    ''' with Binder.ToControls and StoreControls starts with Binder.ToSettings, so the values cross
    ''' between page and copy only at those two points. The PropertyRequested handler hooked up in
    ''' Load passes the copy's property requests to this binder.
    ''' </summary>
    Private Binder As New SetBinder
    ''' <summary>
    ''' The page panels taken off the designer's tabs. TreeView1_AfterSelect shows the one whose Tag
    ''' matches the selected node's Tag and hides the rest.
    ''' </summary>
    Private Pages As New List(Of Control)
    ''' <summary>
    ''' Shared by every instance of the form, so at most one test phrase plays at a time.
    ''' btnListen_Click's worker only tries to take it and gives up at once if it is held.
    ''' </summary>
    Private Shared ReadOnly ListenLock As New Object

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The designer lays the pages out on tabs; here they stand beside the tree, one at a time.
        Dim sz() As String = CStr(Tag).Split("x"c)
        Size = New Size(CInt(sz(0)), CInt(sz(1)))
        ' The page is the first control of each tab. Adding it to the form's Controls moves it off
        ' the tab page, because a control has one parent. It is placed beside the tree and level
        ' with its top.
        For Each t As TabPage In TabControl1.TabPages
            Dim p As Control = t.Controls(0)
            p.Location = New Point(TabControl1.Left + 4, TreeView1.Top)
            p.Visible = False
            Controls.Add(p)
            Pages.Add(p)
        Next
        ' The tab control is now an empty shell and is never shown.
        TabControl1.Visible = False

        ' Every edit goes into this fresh copy of the program's settings, so Cancel only has to
        ' drop it.
        Settings = New kbSettings
        ReflectionCloner.Clone(SettingsContainer.Settings, Settings)
        AddHandler Settings.PropertyRequested, AddressOf Binder.NotifyProperty
        ' Settings must already be the copy here, because cApi_CheckedChanged reads and writes it.
        cApiDotNet.Checked = Settings.TTS.API = kbTextToSpeech.kbTTSApi.DotNET
        cApiSAPI5.Checked = Not cApiDotNet.Checked
        ' Called directly, because setting Checked raises CheckedChanged only when the value
        ' changes. This call fills the voice list and the style preset lists in either case.
        cApi_CheckedChanged(cApiDotNet, e)
        With Settings
            ' The three-state box is bound through CheckState, so its third state is carried as
            ' well.
            Binder.Add(cUpdate, "CheckState", .AutoUpdate)
            Binder.Add(cTrayIcon, .ShowInTray)
            Binder.Add(cTrayNotify, .TrayNotify)
            Binder.Add(cHideToTray, .HideToTray)
            Binder.Add(cCompress, .CompressText)
            Binder.Add(cTTSEngine, "Text", .TTS.Engine)
            ' The codec's index order is used elsewhere: 0 is LAME, 1 is AAC and 2 is the custom
            ' encoder (see cCodec_SelectedIndexChanged).
            Binder.Add(cCodec, "SelectedIndex", .Audio.Codec)
            Binder.Add(nwaveoutbuffer, "Value", .Audio.WaveOutBufferMS)
            Binder.Add(numWaveOutBufferC, "Value", .Audio.WaveOutBufferCount)
            Binder.Add(cWriteThreads, "SelectedIndex", .Audio.WriteThreads)
            Binder.Add(cEnableDSP, .Audio.EnableDSP)
            Binder.Add(mix32, .Audio.FloatProcessing)
            With .Write
                Binder.Add(TextFolder, .OutputFolder)
                Binder.Add(tFileMask, .FileNamePattern)
                Binder.Add(tFolderMask, .FolderPattern)
                Binder.Add(cWriteDialog, .WriteDialog)
                Binder.Add(cTranslit, .Translit)
                Binder.Add(cOwerwrite, .OverWriteFiles)
                Binder.Add(cClearFolder, .ClearOutputFolder)
                Binder.Add(cCopyCover, .CopyCover)
                Binder.Add(cCopyImages, .CopyPictures)
                Binder.Add(cLinks, .WriteHyperlinks)
                Binder.Add(cPlaylistFmt, "SelectedIndex", .PlayListFormat)
            End With
            With .Images
                ' Thumbnail size travels through the combo box's Text, so a typed value is kept.
                Binder.Add(cTagPic, "Text", .thumbSize)
                Binder.Add(cAspect, "Checked", .thumbAspect)
                Binder.Add(cShrinkonly, "Checked", .thumbShrinkOnly)
                Binder.Add(cProjCover, "Checked", .thumbProj)
                Binder.Add(cDefaultCover, "Checked", .thumbDefault)
            End With
            With .Audio.MP3
                ' One encoder control carries three values through its own named properties.
                Binder.Add(LamePearamControl1, "LAMEArguments", .Arguments)
                Binder.Add(LamePearamControl1, "LameExe", .LameExe)
                Binder.Add(LamePearamControl1, "TagString", .Tags)
            End With
            Binder.Add(Aacparam_control1, "AACarguments", .Audio.AAC.Arguments)
            Binder.Add(Aacparam_control1, "aactags", .Audio.AAC.Tags)
            With .Audio.Custom
                Binder.Add(Customparam_control1, "exefile", .EXE)
                Binder.Add(Customparam_control1, "arguments", .Arguments)
                Binder.Add(Customparam_control1, "FileExtension", .Extension)
                Binder.Add(Customparam_control1, "posttask", .Postcmd)
                Binder.Add(Customparam_control1, "StreamFormat", .Stream)
                Binder.Add(Customparam_control1, "OutStreamFormat", .OutputStream)
                ' The stderr option is a check box nested inside the custom encoder control, so it
                ' is bound directly.
                Binder.Add(Customparam_control1.mStdErr, "Checked", .ReadStdErr)
            End With
            With .Audio.SoX
                Binder.Add(cResample, .Resample.Enabled)
                Binder.Add(qResample, "SelectedIndex", .Resample.Quality)
                Binder.Add(cChannels, .Channels.Enabled)
                Binder.Add(cInGain, .InGain.Enabled)
                Binder.Add(vInGain, "Value", .InGain.Value)
                Binder.Add(cOutGain, .OutGain.Enabled)
                Binder.Add(vOutGain, "Value", .OutGain.Value)
                Binder.Add(tSoxScript, .Pattern)
                ' Only the EQ's preset list is bound here. Its parameter string and enabled state
                ' are set by hand in LoadControls.
                Binder.Add(SoxEQcontrol1, "Presets", .EQPresets)
                Binder.Add(cSoxBuffer, "Text", .BufferLen)
                Binder.Add(cSoxSingleThreaded, .SingleThreaded)
                Binder.Add(djEnable, .Mixer.Enabled)
                Binder.Add(djFX, .Mixer.FX)
                Binder.Add(djFadeIN, "Value", .Mixer.FadeIN)
                Binder.Add(djFadeOUT, "Value", .Mixer.FadeOUT)
                Binder.Add(djIntro, .Mixer.Intro)
                Binder.Add(djOutro, .Mixer.Outro)
                ' The playlist control carries five mixer values through separate properties.
                Binder.Add(djPlaylist, "PlayList", .Mixer.PLayList)
                Binder.Add(djPlaylist, "Shuffle", .Mixer.Shuffle)
                Binder.Add(djPlaylist, "Xfade", .Mixer.CrossFade)
                Binder.Add(djPlaylist, "SingleStream", .Mixer.SingleStream)
                Binder.Add(djPlaylist, "CueLog", .Mixer.CueLog)
            End With
            With .Audio.VST
                Binder.Add(VSTlistA, "PluginString", .VSTvoice)
                Binder.Add(VSTlistB, "PluginString", .VSTdj)
                Binder.Add(VSTlistC, "PluginString", .VSTmaster)
                Binder.Add(cSidechain, .VSTsidechain)
            End With
            With .Performance
                Binder.Add(cPriority, "SelectedIndex", .Prioritykbprocess)
                Binder.Add(cCompressPrior, "SelectedIndex", .PriorityAudioComp)
                Binder.Add(cSoxPrior, "SelectedIndex", .PrioritySox)
                Binder.Add(cTextPrior, "SelectedIndex", .PriorityText)
                Binder.Add(cTextThreads, "SelectedIndex", .TextThreads)
            End With
            With .Dic
                Binder.Add(cTextCache, .CacheRegEx)
                Binder.Add(CheckDicBench, .BenchMark)
                Binder.Add(cTextOptim, "CheckState", .OptimizeSimple)
                Binder.Add(cOptimizePost, .OptimizePostprocessing)
                Binder.Add(cTextBuffer, "Text", .ProcessBufferSize)
                Binder.Add(cDicHash, "SelectedIndex", .UpdateCache)
            End With
            With .TTS
                Binder.Add(cDisableSpeakProgress, .DisableSpeakProgress)
                Binder.Add(cTroubleShootDisableNet, .TroubleShootDisableDotNetManaged)
                Binder.Add(cTroubleShootDisableSpeechlib, .TroubleShootDisableSpeechLib)
                Binder.Add(tbBlackListNet, .TroubleShootBlacklistNet)
                Binder.Add(tbBlackListSpeechlib, .TroubleShootBlacklistSpeechlib)
                Binder.Add(cTimeout, "SelectedIndex", .Timeout.Mode)
                Binder.Add(nTimeout, "Value", .Timeout.Seconds)
                Binder.Add(cTimeOutNotify, .Timeout.Notify)
                Binder.Add(cTimeOutLog, .Timeout.Log)
            End With
        End With

        ' These preset lists work on the program-wide SettingsContainer.Presets, not on the copy.
        ' Presets added or removed on these pages stay changed even if the window is then
        ' cancelled.
        With SettingsContainer.Presets
            LamePearamControl1.PresetListControl1.Init(.Audio.LAME)
            Aacparam_control1.PresetListControl1.Init(.Audio.AAC)
            Customparam_control1.PresetListControl1.Init(.Audio.CustomEncoders)
            ElanPresets.Init(.TTS.ELAN)
            SSMLPresets.Init(.TTS.SSML)
            SXMLPresets.Init(.TTS.SXML)
        End With
        ' The SoX presets, unlike the lists above, come from the working copy.
        SoXPresets.Init(Settings.Audio.SoXpresets, Settings.Audio.SoX)
        ' After a SoX preset is chosen, the page is refilled from the copy so the controls show
        ' its current values.
        AddHandler SoXPresets.cPreset.SelectedIndexChanged, Sub() LoadControls()
        ' The profile list starts out marked with the copy's current profile name.
        GlobalPresets.Init(SettingsContainer.Profiles.rb, Settings.Presetname)
        GlobalPresets.ContextMenuStrip = cmgp
        hlp = New kbHelpPopup(Me, "belvinia.help_options.xml", HelpProvider1, ToolTip1, False, HelpPath & "\help_options.xml")
        ' Runs after every binding is added, because it ends with Binder.ToControls.
        LoadControls()
        TreeView1.ExpandAll()
        ' Selecting the first node raises AfterSelect, which makes its page the only visible one.
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        SoxUpdTimer.Start()
        ' UpdateEnables calls StoreControls only when Loaded is set. Without this, change events
        ' raised while the controls are being filled could copy half-loaded control values into
        ' the copy.
        Loaded = True
    End Sub

    ''' <summary>
    ''' The controls whose values the binder cannot carry as they are (formats, lists of the
    ''' page, the effects' own parameter strings).
    ''' </summary>
    Private Sub LoadControls()
        With Settings
            ' For example, Hz 22050 and Ch 1 show as "22050 Hz, 16 Bit, MONO". StoreControls reads
            ' the rate back with Val and the channels from the ending, so the list's texts must
            ' keep this shape.
            ComboFmt.Text = String.Format("{0} Hz, 16 Bit, {1}", .TTS.TTSAudioFormat.Hz, If(.TTS.TTSAudioFormat.Ch = 2, "STEREO", "MONO"))
            ' XMLLayout True selects item 1 and False selects item 0, the reverse of what
            ' ComboSpeakTags_SelectedIndexChanged stores.
            ComboSpeakTags.SelectedIndex = If(.TTS.XMLLayout, 1, 0)
            Stats = .Stats
            ' A negative quality is shown as the text of the list's first item instead of a
            ' number.
            ThumbQ.Text = If(.Images.thumbQuality < 0, ThumbQ.Items(0).ToString, .Images.thumbQuality.ToString)
            ' The gain is stored as a factor and shown in percent: 1.25 gives 125, capped at the
            ' slider's maximum.
            djGain.Value = Math.Min(djGain.Maximum, CInt(.Audio.SoX.Mixer.Gain * 100))
            ' A frequency of 0 or less shows the TTS rate instead, for example "22050 Hz".
            ' StoreControls then stores that number explicitly.
            vResample.Text = If(.Audio.SoX.Resample.Frequency > 0, .Audio.SoX.Resample.Frequency, .TTS.TTSAudioFormat.Hz) & " Hz"
            vStereo.Checked = .Audio.SoX.Channels.Value = 2
            vMono.Checked = Not vStereo.Checked
            SoxEQcontrol1.Samplerate = .TTS.TTSAudioFormat.Hz
            SoxEQcontrol1.Parameters = .Audio.SoX.Equalizer.Value
            SoxEQcontrol1.pEnabled = .Audio.SoX.Equalizer.Enabled
            SoxReverbControl1.Parameters = .Audio.SoX.Reverb.Value
            SoxReverbControl1.pEnabled = .Audio.SoX.Reverb.Enabled
        End With
        ' The bound controls are filled after the unbound ones above.
        Binder.ToControls()
    End Sub

    ''' <summary>
    ''' The opposite of LoadControls, and the SoX arguments built from the pattern.
    ''' </summary>
    Private Sub StoreControls()
        ' The bound values go back first, then the unbound ones. The SoX argument line is built
        ' last, from everything just stored.
        Binder.ToSettings()
        With Settings
            ' Val reads the leading number: "22050 Hz, 16 Bit, MONO" gives 22050.
            .TTS.TTSAudioFormat.Hz = CInt(Val(ComboFmt.Text))
            .TTS.TTSAudioFormat.Ch = If(ComboFmt.Text.EndsWith("STEREO"), 2, 1)
            .Images.thumbQuality = CInt(Val(ThumbQ.Text))
            ' The gain is written only when the slider moved away from the shown value. For
            ' example, a stored 0.333 shows as 33, and CInt(33.3) is 33, so it is not rounded to
            ' 0.33 on every store.
            If djGain.Value <> CInt(.Audio.SoX.Mixer.Gain * 100) Then .Audio.SoX.Mixer.Gain = djGain.Value / 100.0F
            .Audio.SoX.Resample.Frequency = CInt(Val(vResample.Text))
            .Audio.SoX.Channels.Value = If(vStereo.Checked, 2, 1)
            .Audio.SoX.Equalizer.Enabled = SoxEQcontrol1.pEnabled
            ' While the effect is off, the stored parameters are left as they are, so switching it
            ' back on restores them.
            If SoxEQcontrol1.pEnabled Then .Audio.SoX.Equalizer.Value = SoxEQcontrol1.Parameters
            .Audio.SoX.Reverb.Enabled = SoxReverbControl1.pEnabled
            If SoxReverbControl1.pEnabled Then .Audio.SoX.Reverb.Value = SoxReverbControl1.Parameters
            .Audio.SoX.Arguments = SoxArguments(.Audio.SoX)
        End With
    End Sub

    ''' <summary>
    ''' The SoX effects of the pattern (%resample% %channels% %inputgain% %equalizer% %reverb%
    ''' %outputgain%), each empty while its effect is off; e.g. "rate -v 22050 channels 1".
    ''' </summary>
    Private Shared Function SoxArguments(ByVal s As kbSettingsElements.SoxSettings) As String
        Dim a As String = s.Pattern
        ' The quality is clamped to 0..4 and picks one letter: 4 gives "rate -v 22050", 7 also
        ' gives "v", and -1 gives "q".
        a = a.Replace("%resample%", If(s.Resample.Enabled, "rate -" & "qlmhv".Chars(Math.Max(0, Math.Min(4, s.Resample.Quality))) & " " & s.Resample.Frequency, ""))
        a = a.Replace("%channels%", If(s.Channels.Enabled, "channels " & s.Channels.Value, ""))
        a = a.Replace("%inputgain%", If(s.InGain.Enabled, "gain " & s.InGain.Value, ""))
        a = a.Replace("%equalizer%", If(s.Equalizer.Enabled, s.Equalizer.Value, ""))
        a = a.Replace("%reverb%", If(s.Reverb.Enabled, s.Reverb.Value, ""))
        a = a.Replace("%outputgain%", If(s.OutGain.Enabled, "gain " & s.OutGain.Value, ""))
        ' Splitting on spaces and line breaks, then joining with single spaces, removes the gaps
        ' left by empty placeholders and line breaks in the pattern. For example, "%resample%
        ' %inputgain% %channels%" with input gain off ends as "rate -v 22050 channels 1".
        Return String.Join(" ", a.Split({" "c, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    ''' <summary>
    ''' Nothing unless the custom encoder is chosen and its program is not there, else the message
    ''' refusing the settings (LAME falls back to enc\lame.exe beside the program, see lame_exe).
    ''' </summary>
    Private Function EncoderError() As String
        ' Only the custom encoder is checked: any other codec is accepted here.
        If Settings.Audio.Codec <> kbSettingsElements.Codec.Custom Then Return Nothing
        Dim f As String = Settings.Audio.Custom.EXE
        ' An empty path is refused the same way as a missing file.
        If Not String.IsNullOrEmpty(f) AndAlso File.Exists(f) Then Return Nothing
        Return "Не найден исполняемый файл аудиокодека:" & vbCrLf & """" & f & """" & vbCrLf & "Укажите путь к файлу кодека."
    End Function

    ''' <summary>
    ''' Copies the page values to the program's settings and saves them; False (nothing saved)
    ''' when the encoder is refused.
    ''' </summary>
    Private Function ApplySettings() As Boolean
        ' The page values are stored first, so the check sees the codec and path as they are now
        ' on the page.
        StoreControls()
        Dim err As String = EncoderError()
        If err IsNot Nothing Then
            ' Shows the page of the tree's third top-level node before the message.
            TreeView1.SelectedNode = TreeView1.Nodes(2)
            MessageBox.Show(err, "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' The program's existing settings object is filled from the copy, not replaced, and then
        ' written out.
        ReflectionCloner.Clone(Settings, SettingsContainer.Settings)
        SettingsContainer.SaveSettings()
        lame_exe.UpdateInfo()
        Return True
    End Function

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The window stays open when the settings are refused.
        If ApplySettings() Then Close()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' The result is not needed: on refusal the message has already been shown and the window
        ' stays open anyway.
        ApplySettings()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' The working copy is dropped. Preset, profile and statistics changes made meanwhile were
        ' already written to their shared stores and remain.
        Close()
    End Sub

    Private Sub frmOptions_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Stopped so the timer no longer runs UpdateEnables, which stores controls, after the form
        ' is closed.
        SoxUpdTimer.Stop()
        If ReturnForm IsNot Nothing AndAlso Not ReturnForm.IsDisposed Then ReturnForm.Activate()
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        For Each p As Control In Pages
            ' Tags are compared as strings. A node whose Tag matches no page leaves every page
            ' hidden.
            p.Visible = CStr(p.Tag) = CStr(e.Node.Tag)
        Next
    End Sub

    ''' <summary>
    ''' Keeps the enabled state and captions that follow other controls, and the SoX result line.
    ''' </summary>
    Private Sub UpdateEnables(sender As Object, e As EventArgs) Handles cResample.CheckedChanged, cChannels.CheckedChanged, cInGain.CheckedChanged, cOutGain.CheckedChanged,
            vInGain.ValueChanged, vOutGain.ValueChanged, mix32.CheckedChanged, djGain.ValueChanged, cTimeout.SelectedIndexChanged, cTrayIcon.CheckedChanged, SoxUpdTimer.Tick
        vResample.Enabled = cResample.Checked
        qResample.Enabled = cResample.Checked
        vMono.Enabled = cChannels.Checked
        vStereo.Enabled = cChannels.Checked
        vInGain.Enabled = cInGain.Checked
        vOutGain.Enabled = cOutGain.Checked
        cInGain.Text = "Усиление (вход) = " & vInGain.Value & "dB"
        cOutGain.Text = "Усиление (выход) = " & vOutGain.Value & "dB"
        panelVst16bit.Visible = Not mix32.Checked
        vstTabs.Enabled = mix32.Checked
        Label63.Text = "Уровень: " & djGain.Value & "%"
        nTimeout.Enabled = cTimeout.SelectedIndex > 0
        cTimeOutNotify.Enabled = nTimeout.Enabled
        cTrayNotify.Enabled = cTrayIcon.Checked
        cHideToTray.Enabled = cTrayIcon.Checked
        ' The SoX line is rebuilt only after loading and while the SoX page (optpanel3) is shown.
        ' Because SoxUpdTimer also calls this, every tick then copies all page values into the
        ' working copy.
        If Loaded AndAlso optpanel3.Visible Then
            StoreControls()
            tSoxParam.Text = Settings.Audio.SoX.Arguments
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Switches on 32-bit float mixing, which UpdateEnables requires before it enables the VST
        ' tabs.
        mix32.Checked = True
    End Sub

#Region "Общие"
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        FolderBrowserDialog1.SelectedPath = TextFolder.Text
        If FolderBrowserDialog1.ShowDialog(Me) = DialogResult.OK Then TextFolder.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    ''' <summary>
    ''' Puts the pattern tag of the item (its Tag, e.g. %T%) at the caret of the box the menu was
    ''' opened on.
    ''' </summary>
    Private Sub menutags_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles menutags.ItemClicked
        ' SourceControl is the control the menu was opened on. Anything but a text box, and any
        ' item without a Tag, is ignored.
        activeTb = TryCast(menutags.SourceControl, TextBox)
        If activeTb Is Nothing OrElse e.ClickedItem.Tag Is Nothing Then Exit Sub
        ' For example, with "Book" and the caret at 4, the tag "%T%" gives "Book%T%" and the caret
        ' moves to 7, just after the tag.
        Dim i As Integer = activeTb.SelectionStart
        activeTb.Text = activeTb.Text.Insert(i, CStr(e.ClickedItem.Tag))
        activeTb.SelectionStart = i + CStr(e.ClickedItem.Tag).Length
    End Sub

    Private Sub btnAppFolder_Click(sender As Object, e As EventArgs) Handles btnAppFolder.Click
        Try
            ' Opens the program's folder through the shell. On failure the message shows the path.
            Diagnostics.Process.Start(appPath(""))
        Catch ex As Exception
            MessageBox.Show(appPath("") & vbCrLf & ex.Message, "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnDefault_Click(sender As Object, e As EventArgs) Handles btnDefault.Click
        If MessageBox.Show("Сбросить все настройки программы на значения по умолчанию?", "BelviNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        ' Only the working copy is reset. Nothing is saved until OK or Apply.
        ReflectionCloner.Clone(SettingsContainer.DefaultSettings, Settings)
        LoadControls()
    End Sub

    Private Sub btnStats_Click(sender As Object, e As EventArgs) Handles btnStats.Click
        frmStats.Show()
    End Sub

    Private Sub statsMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles statsMenu.Opening
        ' Refreshed from the working copy each time the menu opens.
        Stats = Settings.Stats
    End Sub

    Private Sub statCommon_CheckedChanged(sender As Object, e As EventArgs) Handles statCommon.CheckedChanged, statHistory.CheckedChanged
        Stats = Stats
    End Sub

    Private Sub statClear_Click(sender As Object, e As EventArgs) Handles statClear.Click
        ' Cleared at once, not on OK, and Cancel does not undo it.
        If MessageBox.Show("Очистить статистику и историю записанных проектов?", "BelviNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then kbStats.Clear()
    End Sub
#End Region

#Region "Профили"
    Private Sub GlobalPresets_PresetChanged(sender As Object, e As PresetListControl.PresetEventArgs) Handles GlobalPresets.PresetChanged
        ' The profile is loaded into the working copy, then the page is refilled from it.
        SettingsContainer.Profiles.LoadProfile(Settings, e.Key)
        Settings.Presetname = e.Key
        LoadControls()
    End Sub

    Private Sub GlobalPresets_PresetSave(sender As Object, e As PresetListControl.PresetEventArgs) Handles GlobalPresets.PresetSave
        ' Controls are stored first, so the profile holds what the page shows. It is saved at
        ' once, whatever the window's outcome.
        StoreControls()
        Settings.Presetname = e.Key
        SettingsContainer.Profiles.SaveProfile(Settings, e.Key)
    End Sub

    Private Sub GlobalPresets_PresetRemove(sender As Object, e As PresetListControl.PresetEventArgs) Handles GlobalPresets.PresetRemove
        SettingsContainer.Profiles.DeleteProfile(e.Key)
    End Sub

    Private Sub cmgp_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmgp.ItemClicked
        Dim name As String = Settings.Presetname
        ' Adding, or having no current profile name, asks for a name. The menu is closed first so
        ' it does not stay open under the input box. Empty input, which is also what Cancel
        ' returns, ends the action.
        If e.ClickedItem Is cmgpAdd OrElse String.IsNullOrEmpty(name) Then
            cmgp.Close()
            name = InputBox("Имя нового профиля:", "BelviNia", name)
            If String.IsNullOrEmpty(name) Then Exit Sub
        End If
        Dim a As New PresetListControl.PresetEventArgs(name, False)
        If e.ClickedItem Is cmgpreload Then
            ' A name not in the profile list is not loaded.
            If SettingsContainer.Profiles.rb.Contains(name) Then GlobalPresets_PresetChanged(cmgp, a)
        ElseIf e.ClickedItem Is cmgpDel Then
            If MessageBox.Show("Удалить профиль """ & name & """?", "BelviNia", MessageBoxButtons.OKCancel) = DialogResult.OK Then GlobalPresets_PresetRemove(cmgp, a)
        Else
            ' Any other item saves the page under the name, which may be the current profile's own
            ' name.
            GlobalPresets_PresetSave(cmgp, a)
        End If
        ' The list is redrawn and marks the copy's current profile name.
        GlobalPresets.RefreshPresets(Settings.Presetname)
    End Sub
#End Region

#Region "Синтез речи"
    Private Sub cApi_CheckedChanged(sender As Object, e As EventArgs) Handles cApiDotNet.CheckedChanged
        ' The voice is taken before the list is cleared, which can change the combo box's Text. If
        ' the old voice is not in the new API's list, the first voice is chosen.
        Dim eng As String = Settings.TTS.Engine
        Settings.TTS.API = If(cApiDotNet.Checked, kbTextToSpeech.kbTTSApi.DotNET, kbTextToSpeech.kbTTSApi.SAPI5)
        cTTSEngine.Items.Clear()
        cTTSEngine.Items.AddRange(If(cApiDotNet.Checked, kbTextToSpeech.kbTTSDotNet.CachedVoices, kbTextToSpeech.kbTTSSpeechLib.CachedVoices))
        cTTSEngine.Text = eng
        If cTTSEngine.SelectedIndex < 0 AndAlso cTTSEngine.Items.Count > 0 Then cTTSEngine.SelectedIndex = 0
        ' The XML style list depends on the API (SSML or SXML), so it is chosen again.
        ComboSpeakTags_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The voice styles edited: ELAN tags, or the XML of the API (SSML for .NET, SXML for SAPI5).
    ''' </summary>
    Private Sub ComboSpeakTags_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboSpeakTags.SelectedIndexChanged
        ' With no selection (index -1), the stored layout is left unchanged.
        If ComboSpeakTags.SelectedIndex >= 0 Then Settings.TTS.XMLLayout = ComboSpeakTags.SelectedIndex = 1
        Dim list As PresetListControl = If(Not Settings.TTS.XMLLayout, ElanPresets, If(Settings.TTS.API = kbTextToSpeech.kbTTSApi.DotNET, SSMLPresets, SXMLPresets))
        ElanPresets.Visible = list Is ElanPresets
        SSMLPresets.Visible = list Is SSMLPresets
        SXMLPresets.Visible = list Is SXMLPresets
        ' SpeechStyle edits the copy's own style object for the chosen list.
        SpeechStyle.Preset = StylePreset(list, Settings)
    End Sub

    Private Function StylePreset(ByVal list As PresetListControl, ByVal s As kbSettings) As kbTextToSpeech.SpeechStylePreset
        If list Is ElanPresets Then Return s.TTS.StylesELAN
        If list Is SSMLPresets Then Return s.TTS.StylesSSML
        Return s.TTS.StylesSXML
    End Function

    Private Sub StylePresets_PresetChanged(sender As Object, e As PresetListControl.PresetEventArgs) Handles ElanPresets.PresetChanged, SSMLPresets.PresetChanged, SXMLPresets.PresetChanged
        ' A default preset comes from the default settings, any other from the list's stored
        ' presets. The preset is cloned into the copy's existing style object, so SpeechStyle goes
        ' on editing the same object.
        Dim src As Object = If(e.IsDefault, StylePreset(sender, SettingsContainer.DefaultSettings), StylePresets(sender).PresetValue(e.Key))
        ReflectionCloner.Clone(src, CObj(StylePreset(sender, Settings)))
    End Sub

    Private Sub StylePresets_PresetSave(sender As Object, e As PresetListControl.PresetEventArgs) Handles ElanPresets.PresetSave, SSMLPresets.PresetSave, SXMLPresets.PresetSave
        ' The copy's current style is cloned into a new preset object and renamed to the key
        ' before it is stored in the shared list.
        Dim p As Object = New kbTextToSpeech.SpeechStylePresetELAN
        ReflectionCloner.Clone(CObj(StylePreset(sender, Settings)), p)
        p.PresetName = e.Key
        StylePresets(sender).AddOrSet(p)
    End Sub

    Private Sub StylePresets_PresetRemove(sender As Object, e As PresetListControl.PresetEventArgs) Handles ElanPresets.PresetRemove, SSMLPresets.PresetRemove, SXMLPresets.PresetRemove
        StylePresets(sender).Remove(e.Key)
    End Sub

    Private Function StylePresets(ByVal list As PresetListControl) As iPresetCollection
        If list Is ElanPresets Then Return SettingsContainer.Presets.TTS.ELAN
        If list Is SSMLPresets Then Return SettingsContainer.Presets.TTS.SSML
        Return SettingsContainer.Presets.TTS.SXML
    End Function

    Private Sub btnBiLang_Click(sender As Object, e As EventArgs) Handles btnBiLang.Click
        Using f As New frmBilang
            With Settings.TTS.BiLang
                f.cBiLang.Checked = .Enabled
                ' The second voice list offers the voices of the API now chosen on the page.
                f.cTTSEngine2.Items.AddRange(cTTSEngine.Items.Cast(Of Object).ToArray)
                f.cTTSEngine2.Text = .Engine
                f.tBiLangPattern.Text = .Pattern
                f.ShowDialog(Me)
                ' Without OK, nothing changes. Otherwise the values go into the working copy only.
                If Not f.OK Then Exit Sub
                .Enabled = f.cBiLang.Checked
                .Engine = f.cTTSEngine2.Text
                .Pattern = f.tBiLangPattern.Text
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Speaks the test phrase with the voice and format of the page; btnListenEQ plays it through
    ''' the SoX effects of the page. A second click while it plays is ignored.
    ''' </summary>
    Private Sub btnListen_Click(sender As Object, e As EventArgs) Handles btnListen.Click, btnListenEQ.Click
        ' Stored first, so the test uses the voice, format and effects now on the page, not the
        ' last saved ones.
        StoreControls()
        Dim fx As String = If(sender Is btnListenEQ, Settings.Audio.SoX.Arguments, "")
        ' Everything the worker needs is read here, on the form's thread, so the worker touches
        ' neither Settings nor controls.
        Dim fmt As kbTextToSpeech.kbTTSFMT = Settings.TTS.TTSAudioFormat.GetFormat
        Dim api As Integer = Settings.TTS.API, eng As String = Settings.TTS.Engine, dev As Integer = Settings.Audio.AudioDevice
        Dim t As New Threading.Thread(
            Sub()
                ' A click while another test plays returns here. This happens before the Try, so
                ' Finally never releases a lock that was not taken.
                If Not Threading.Monitor.TryEnter(ListenLock) Then Return
                Try
                    Dim tts As kbTextToSpeech.IkbTTSSynth = If(api = kbTextToSpeech.kbTTSApi.DotNET, CType(New kbTextToSpeech.kbTTSDotNet, kbTextToSpeech.IkbTTSSynth), New kbTextToSpeech.kbTTSSpeechLib)
                    tts.SetVoice(eng)
                    tts.Format = fmt
                    ' The chain is synthesizer, then SoX when there are effects, then the sound
                    ' device. The device is opened in SoX's output format, and a negative device
                    ' number is treated as 0.
                    Dim sox As kbAudioSoX = If(fx = "", Nothing, New kbAudioSoX(fx, fmt))
                    Dim wo As New kbWaveOut.WaveOutStream(Math.Max(0, dev), If(sox Is Nothing, fmt, sox.OutputFormat))
                    Dim out As Stream = wo
                    If sox IsNot Nothing Then sox.OutStream = wo : out = sox
                    tts.SetOutput(out)
                    tts.SpeakSync(My.Resources.TTSTest, False)
                    ' Shutdown follows the chain: SoX first, then the device stream, then the
                    ' synthesizer.
                    If sox IsNot Nothing Then sox.Close()
                    wo.Flush()
                    tts.Dispose()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Finally
                    Threading.Monitor.Exit(ListenLock)
                End Try
            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub
#End Region

#Region "Формат аудиофайлов"
    Private Sub cCodec_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cCodec.SelectedIndexChanged
        ' Index 0 shows LAME, 1 AAC and 2 the custom encoder. The picture panel is moved into the
        ' LAME or AAC control; the custom encoder has none.
        LamePearamControl1.Visible = cCodec.SelectedIndex = 0
        Aacparam_control1.Visible = cCodec.SelectedIndex = 1
        Customparam_control1.Visible = cCodec.SelectedIndex = 2
        panelPicture.Visible = cCodec.SelectedIndex < 2
        If cCodec.SelectedIndex = 0 Then LamePearamControl1.AddPictureControl(panelPicture)
        If cCodec.SelectedIndex = 1 Then Aacparam_control1.AddPictureControl(panelPicture)
    End Sub

    Private Sub btnTagPicMenu_Click(sender As Object, e As EventArgs) Handles btnTagPicMenu.Click
        cmPicture.Show(btnTagPicMenu, New Point(0, btnTagPicMenu.Height))
    End Sub

    Private Sub cCover_Click(sender As Object, e As EventArgs) Handles cProjCover.Click, cDefaultCover.Click
        ' These menu items toggle themselves. Their Checked state is bound to the cover settings
        ' in Load.
        Dim m As ToolStripMenuItem = sender
        m.Checked = Not m.Checked
    End Sub

    Private Sub Lame_PresetLoad(sender As Object, e As PresetListControl.PresetEventArgs) Handles LamePearamControl1.PresetLoad
        ' The preset is found by key among the program-wide LAME presets, and the control is
        ' filled from it.
        LamePearamControl1.FromPreset(SettingsContainer.Presets.Audio.LAME(e.Key))
    End Sub

    Private Sub Lame_PresetAdd(sender As Object, e As PresetListControl.PresetEventArgs) Handles LamePearamControl1.PresetAdd
        ' A new preset is filled from the control's current values and stored in the shared list
        ' at once.
        Dim p As New kbSettingsElements.LAME With {.PresetName = e.Key}
        LamePearamControl1.ToPreset(p)
        SettingsContainer.Presets.Audio.LAME.AddOrSet(p)
    End Sub

    Private Sub Aac_PresetLoad(sender As Object, e As PresetListControl.PresetEventArgs) Handles Aacparam_control1.PresetLoad
        Aacparam_control1.FromPreset(SettingsContainer.Presets.Audio.AAC(e.Key))
    End Sub

    Private Sub Aac_PresetAdd(sender As Object, e As PresetListControl.PresetEventArgs) Handles Aacparam_control1.PresetAdd
        Dim p As New kbSettingsElements.AAC With {.PresetName = e.Key}
        Aacparam_control1.ToPreset(p)
        SettingsContainer.Presets.Audio.AAC.AddOrSet(p)
    End Sub

    Private Sub Custom_PresetLoad(sender As Object, e As PresetListControl.PresetEventArgs) Handles Customparam_control1.PresetLoad
        Customparam_control1.FromPreset(SettingsContainer.Presets.Audio.CustomEncoders(e.Key))
    End Sub

    Private Sub Custom_PresetAdd(sender As Object, e As PresetListControl.PresetEventArgs) Handles Customparam_control1.PresetAdd
        Dim p As New kbSettingsElements.CustomEncoder With {.PresetName = e.Key}
        Customparam_control1.ToPreset(p)
        SettingsContainer.Presets.Audio.CustomEncoders.AddOrSet(p)
    End Sub

    Private Sub Encoder_PresetRemove(sender As Object, e As PresetListControl.PresetEventArgs) Handles LamePearamControl1.PresetRemove, Aacparam_control1.PresetRemove, Customparam_control1.PresetRemove
        With SettingsContainer.Presets.Audio
            ' The sender is the inner preset list of one encoder control, and that picks the
            ' collection to change.
            If sender Is LamePearamControl1.PresetListControl1 Then .LAME.Remove(e.Key)
            If sender Is Aacparam_control1.PresetListControl1 Then .AAC.Remove(e.Key)
            If sender Is Customparam_control1.PresetListControl1 Then .CustomEncoders.Remove(e.Key)
        End With
    End Sub
#End Region

#Region "Микшер"
    Private Sub djset_Click(sender As Object, e As EventArgs) Handles djsetintro.Click, djsetoutro.Click
        ' One handler serves both the intro and outro buttons. The dialog starts in the folder of
        ' the file already chosen, if that file exists.
        Dim tb As TextBox = If(sender Is djsetintro, djIntro, djOutro)
        Using o As New OpenFileDialog With {.Filter = "Аудиофайлы|*" & Join(kbSoxAudioSource.SupportedExt, ";*") & "|Все файлы|*.*"}
            If File.Exists(tb.Text) Then o.InitialDirectory = Path.GetDirectoryName(tb.Text)
            If o.ShowDialog(Me) = DialogResult.OK Then tb.Text = o.FileName
        End Using
    End Sub
#End Region

#Region "Справка"
    Private Sub frmOptions_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' As in frmImport: the next click on the form shows the help of the control under it.
        e.Cancel = True
        Cursor = Cursors.Help
        Capture = True
    End Sub

    Private Sub frmOptions_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        ' Only a left click shows help, at the click point. Any click ends help mode.
        If Not Cursor Is Cursors.Help Then Exit Sub
        If e.Button = MouseButtons.Left Then hlp.ShowHelpPopup(e.Location)
        Cursor = DefaultCursor
    End Sub

    Private Sub LinkHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked, LinkLabel2.LinkClicked, LinkLabel3.LinkClicked,
            LinkLabel4.LinkClicked, LinkLabel5.LinkClicked, LinkLabel6.LinkClicked, LinkLabel7.LinkClicked, LinkLabel8.LinkClicked, LinkLabel9.LinkClicked,
            LinkLabel10.LinkClicked, LinkLabel11.LinkClicked, LinkLabel12.LinkClicked, LinkLabel13.LinkClicked, LinkLabel14.LinkClicked
        Dim l As Control = sender
        ' Help is shown for the point just inside the link, converted from screen to form
        ' coordinates.
        hlp.ShowHelpPopup(PointToClient(l.PointToScreen(New Point(1, 1))))
    End Sub
#End Region

End Class
End Namespace
