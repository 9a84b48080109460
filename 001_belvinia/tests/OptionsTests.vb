Imports belvinia

''' <summary>
''' The options window (frmOptions) as the user drives it: its pages change the settings, OK/Cancel
''' save them to settings.xml or drop them, profiles and encoder presets are saved and loaded.
''' Each test puts the program's settings back as it found them.
''' </summary>
Public Class OptionsTests

    ''' <summary>Runs a test on an open options window; message boxes are noted and closed.</summary>
    Private Shared Sub WithOptions(ByVal test As Action(Of frmOptions, List(Of String)))
        TestData.DataFolder()
        ' A full copy of the live settings is kept so that Finally can put every value back,
        ' whatever the test changed.
        Dim before As New kbSettings
        ReflectionCloner.Clone(SettingsContainer.Settings, before)
        ' The encoder must exist for OK to pass: a file stands for lame here.
        Dim lame As String = Path.Combine(TestData.DataFolder(), "lame.exe")
        File.WriteAllText(lame, "")
        ' Set on the live settings after the copy was taken, so Finally removes it again.
        SettingsContainer.Settings.Audio.MP3.LameExe = lame
        Dim boxes As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        ' Every modal form, message boxes included, has its title noted in boxes and is then
        ' closed. The timer runs for the whole test.
        AddHandler timer.Tick, Sub()
                                   For Each b As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToArray()
                                       boxes.Add(b.Text)
                                       b.Close()
                                   Next
                               End Sub
        timer.Start()
        Dim f As New frmOptions
        Try
            ' Shown without a modal loop, so the test drives the window on the same thread.
            f.Show()
            test(f, boxes)
        Finally
            timer.Stop()
            ' The window may already be disposed by OK; a second Dispose does no harm.
            f.Dispose()
            ReflectionCloner.Clone(before, SettingsContainer.Settings)
            ' Saved after the restore, so settings.xml matches the settings the test started with.
            SettingsContainer.SaveSettings()
        End Try
    End Sub

    ''' <summary>
    ''' Reads settings.xml into a fresh object, so assertions see what reached the disk rather than
    ''' the live settings.
    ''' </summary>
    Private Shared Function Saved() As kbSettings
        Dim s As New kbSettings
        SettingsContainer.LoadSettings(s, SettingsContainer.SettingsFile)
        Return s
    End Function

    <Fact>
    Public Sub PageChangesAreSavedToSettingsXmlOnOK()
        WithOptions(
            Sub(f, boxes)
                ' Flipping the current state makes the check hold whatever the starting value was.
                Dim translit As Boolean = Not f.cTranslit.Checked
                f.cTranslit.Checked = translit
                f.cUpdate.Checked = False
                ' This format text gives 22050 Hz and 2 channels in the saved TTS format.
                f.ComboFmt.Text = "22050 Hz, 16 Bit, STEREO"
                f.cEnableDSP.Checked = True
                f.cResample.Checked = True
                ' Resampling to 44100 Hz with quality entry 3 ends up as SoX arguments starting
                ' "rate -h 44100".
                f.vResample.Text = "44100 Hz"
                f.qResample.SelectedIndex = 3
                f.btnOK.PerformClick()

                ' A valid OK shows no message box and disposes the window.
                Assert.Empty(boxes)
                Assert.True(f.IsDisposed)
                Dim s As kbSettings = Saved()
                Assert.Equal(translit, s.Write.Translit)
                Assert.Equal(CInt(UpdMode.Disabled), s.AutoUpdate)
                Assert.Equal(22050, s.TTS.TTSAudioFormat.Hz)
                Assert.Equal(2, s.TTS.TTSAudioFormat.Ch)
                Assert.StartsWith("rate -h 44100", s.Audio.SoX.Arguments)
                ' The live settings hold the same SoX arguments as the file.
                Assert.Equal(s.Audio.SoX.Arguments, SettingsContainer.Settings.Audio.SoX.Arguments)
            End Sub)
    End Sub

    <Fact>
    Public Sub CancelDropsThePageChanges()
        WithOptions(
            Sub(f, boxes)
                ' Saved first so the file matches memory; Cancel must then leave both with the old
                ' value.
                SettingsContainer.SaveSettings()
                Dim log As Boolean = SettingsContainer.Settings.TTS.Timeout.Log
                f.cTimeOutLog.Checked = Not log
                f.btnCancel.PerformClick()

                Assert.Equal(log, SettingsContainer.Settings.TTS.Timeout.Log)
                Assert.Equal(log, Saved().TTS.Timeout.Log)
            End Sub)
    End Sub

    <Fact>
    Public Sub ProfileIsSavedAndSwitchedBackFromTheMainMenu()
        WithOptions(
            Sub(f, boxes)
                f.cTimeOutLog.Checked = True
                f.GlobalPresets.cPreset.Text = "Тихий"
                ' tAdd saves the window's current settings as a profile file named after the text
                ' in the preset box.
                f.GlobalPresets.tAdd.PerformClick()
                Assert.True(File.Exists(Path.Combine(SettingsContainer.Profiles.ProfilesFolder, "Тихий.xml")))

                ' Switched back inside the window...
                f.cTimeOutLog.Checked = False
                f.GlobalPresets.Confirm = False
                ' Clearing the selection first makes the next assignment a real change, so the
                ' profile loads even if it was already selected.
                f.GlobalPresets.cPreset.SelectedIndex = -1
                f.GlobalPresets.cPreset.SelectedIndex = f.GlobalPresets.cPreset.FindStringExact("Тихий")
                Assert.True(f.cTimeOutLog.Checked)
                f.btnCancel.PerformClick()

                ' ...and from the main menu's Профили.
                SettingsContainer.Settings.TTS.Timeout.Log = False
                For Each d As String In {"1", "2"}
                    ' The main window reads these dictionary folders when it is built.
                    Directory.CreateDirectory(Path.Combine(TestData.DataFolder(), "Dic", d))
                Next
                Using w As New frmWrite
                    ' The menu handler is called directly with an item whose text names the
                    ' profile.
                    w.mmGlobalProfiles_DropDownItemClicked(w.mmGlobalProfiles, New ToolStripItemClickedEventArgs(New ToolStripMenuItem("Тихий")))
                End Using
                Assert.True(SettingsContainer.Settings.TTS.Timeout.Log)
                Assert.Equal("Тихий", SettingsContainer.Settings.Presetname)
                ' The profile file is deleted so it does not outlive the test.
                SettingsContainer.Profiles.DeleteProfile("Тихий")
            End Sub)
    End Sub

    <Fact>
    Public Sub EncoderPresetSetsTheEncoderArguments()
        WithOptions(
            Sub(f, boxes)
                Dim lame As LamePearamControl = f.LamePearamControl1
                lame.LAMEArguments = "-b 128 -q 2"
                lame.PresetListControl1.cPreset.Text = "Музыка"
                lame.PresetListControl1.tAdd.PerformClick()
                ' Saving the preset stores these arguments under "Музыка".
                Assert.Equal("-b 128 -q 2", SettingsContainer.Presets.Audio.LAME("Музыка").Arguments)

                lame.LAMEArguments = "-b 32"
                ' Changing the control's arguments updates the window's settings at once.
                Assert.Equal("-b 32", f.Settings.Audio.MP3.Arguments)
                lame.PresetListControl1.Confirm = False
                lame.PresetListControl1.cPreset.SelectedIndex = -1
                ' As with profiles, the selection is cleared first so choosing "Музыка" loads it.
                lame.PresetListControl1.cPreset.SelectedIndex = lame.PresetListControl1.cPreset.FindStringExact("Музыка")
                Assert.Equal("-b 128 -q 2", f.Settings.Audio.MP3.Arguments)
                ' The preset is removed so it does not outlive the test.
                SettingsContainer.Presets.Audio.LAME.Remove("Музыка")
            End Sub)
    End Sub

    <Fact>
    Public Sub BitrateModeChosenAfterCustomArgumentsGoesIntoTheArguments()
        WithOptions(
            Sub(f, boxes)
                Dim lame As LamePearamControl = f.LamePearamControl1
                lame.LAMEArguments = "-b 128"
                ' Arguments without a bitrate key show the custom mode; the user then picks CBR.
                lame.LAMEArguments = "-q 2"
                ' "-q 2" has no bitrate key, so the mode box shows entry 3.
                Assert.Equal(3, lame.cmbBR.SelectedIndex)
                lame.cmbBR.SelectedIndex = 0
                ' Picking entry 0 puts the earlier "-b 128" back in front of "-q 2".
                Assert.Equal("-b 128 -q 2", f.Settings.Audio.MP3.Arguments)
            End Sub)
    End Sub

    ''' <summary>
    ''' The page refuses a custom encoder whose program is missing (an empty or wrong path).
    ''' Nothing is saved then, and the window stays open.
    ''' </summary>
    <Fact>
    Public Sub CustomEncoderPathThatIsEmptyOrMissingIsRefused()
        WithOptions(
            Sub(f, boxes)
                ' Saved first so the file holds the starting codec, Lame, for the checks below.
                SettingsContainer.SaveSettings()
                ' Entry 2 is the custom codec, the one saved after the accepted attempt.
                f.cCodec.SelectedIndex = 2
                For Each exe As String In {"", Path.Combine(TestData.DataFolder(), "нет.exe")}
                    f.Customparam_control1.exefile = exe
                    f.btnOK.PerformClick()
                    ' Each refused OK shows one box, keeps the window open and writes nothing, so
                    ' the file still has Lame.
                    Assert.False(f.IsDisposed)
                    Assert.Equal(kbSettingsElements.Codec.Lame, Saved().Audio.Codec)
                Next
                ' One box per refused path: two in all.
                Assert.Equal(2, boxes.Count)

                f.cCodec.SelectedIndex = 2
                f.Customparam_control1.exefile = Path.Combine(TestData.DataFolder(), "lame.exe")
                f.btnOK.PerformClick()
                ' The accepted OK shows no new box and saves the custom codec.
                Assert.Equal(2, boxes.Count)
                Assert.Equal(kbSettingsElements.Codec.Custom, Saved().Audio.Codec)
            End Sub)
    End Sub

    <Fact>
    Public Sub PlaylistSavedFromTheMixerPageLoadsBack()
        Dim dir As String = Path.Combine(TestData.DataFolder(), "music")
        Directory.CreateDirectory(dir)
        ' The two empty files are listed b before a, so the final check shows the saved order is
        ' kept rather than sorted.
        Dim tracks As String() = {Path.Combine(dir, "b.wav"), Path.Combine(dir, "a.wav")}
        For Each t As String In tracks : File.WriteAllText(t, "") : Next
        ' A new random file name keeps a run from reading a playlist left by an earlier one.
        Dim m3u As String = Path.Combine(dir, Guid.NewGuid().ToString("N") & ".m3u")
        Using f As New frmOptions
            f.Show()
            f.djPlaylist.PlayList = String.Join(vbNewLine, tracks)
            ' Both the save dialog and the open dialog get the same path while this timer lives.
            Using AnswerFileDialogs(m3u)
                f.djPlaylist.tSave.PerformClick()
                f.djPlaylist.PlayList = ""
                f.djPlaylist.tLoad.PerformClick()
            End Using
            ' Loading fills the list back with the same lines in the same order.
            Assert.Equal(String.Join(vbNewLine, tracks), f.djPlaylist.PlayList)
        End Using
    End Sub

    ''' <summary>While the result lives, each file dialog that opens is given fileName and confirmed, as a user types it.</summary>
    Private Shared Function AnswerFileDialogs(fileName As String) As Timer
        Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                   ' A form counts as a file dialog's window when its private
                                   ' "owner" field holds a FileDialog. Forms without that field
                                   ' give Nothing through ?. and are skipped.
                                   Dim dialog = TryCast(f.GetType().GetField("owner", Hidden)?.GetValue(f), FileDialog)
                                   If dialog Is Nothing Then Continue For
                                   ' The file name goes into the dialog's private name box, and
                                   ' its open/save button is clicked, as a user types and
                                   ' confirms.
                                   DirectCast(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = fileName
                                   DirectCast(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
                               Next
                           End Sub
        ' Nothing in the handler stops the timer, so every file dialog that opens while it lives
        ' is answered: the save, then the open.
        t.Start()
        Return t
    End Function

End Class
