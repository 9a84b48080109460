Imports belvinia
Imports belvinia.kbSettingsElements

''' <summary>
''' Writing audio books from the main window: each test saves a small project of its own, shows
''' frmWrite over the shared data folder with the project selected and drives it through the
''' handlers its menus and buttons call; the files go through the program's lame stand-in
''' (enc\lame.exe beside the program) into a fresh output folder.
''' </summary>
Public Class WritingTests

    Private Shared Function ShowLibrary(ParamArray chapters As String()) As frmWrite
        TestData.ClearLibrary()
        kbLibrary.UpdateLib()
        ' The dictionary folders the start creates.
        Directory.CreateDirectory(Path.Combine(TestData.DataFolder(), "Dic", "1"))
        Directory.CreateDirectory(Path.Combine(TestData.DataFolder(), "Dic", "2"))
        With SettingsContainer.Settings
            .Write.OutputFolder = Path.Combine(Path.GetTempPath(), "BelviNia.Writing." & Guid.NewGuid().ToString("N"))
            .Write.AutoAction = "False|0|0"
            .Audio.Codec = Codec.Lame
            .Audio.MP3.LameExe = Path.Combine(Path.GetDirectoryName(GetType(frmWrite).Assembly.Location), "enc", "lame.exe")
            .Audio.WriteThreads = 1
        End With
        Dim p As New kbProject
        p.Info.Name = "Сказка"
        p.Info.Author = "Автор"
        For i As Integer = 0 To chapters.Length - 1
            p.Blocks.Add("Глава " & (i + 1), chapters(i))
        Next
        p.pEndBlock = chapters.Length - 1
        p.Save()
        Dim f As New frmWrite
        f.Show()
        Assert.True(WaitFor(Function() f.ListView1.VirtualListSize = 1))
        f.ListView1.Items(0).Selected = True
        Return f
    End Function

    ''' <summary>
    ''' Stops what is still written (no question on closing), closes the window and removes the
    ''' output. The writer's 250 ms progress timer is still armed when a job ends: it is let run out
    ''' first, as Mono's timer thread, aborted by the runner's unload while it sorts its timers,
    ''' ends the whole test run.
    ''' </summary>
    Private Shared Sub CloseLibrary(ByVal f As frmWrite)
        f.StopWrite(True)
        f.Close()
        WaitFor(Function() False, 0.5)
        If Directory.Exists(SettingsContainer.Settings.Write.OutputFolder) Then Directory.Delete(SettingsContainer.Settings.Write.OutputFolder, True)
    End Sub

    Private Shared Function Chapter(ByVal n As Integer) As String
        Return Path.Combine(SettingsContainer.Settings.Write.OutputFolder, "Автор - Сказка", n & " - Глава " & n & ".mp3")
    End Function

    Private Shared Function Run(ByVal exe As String, ByVal args As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim s As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return s.Trim()
        End Using
    End Function

    <Fact>
    Public Sub PreparesSelectedProjectAgain()
        Dim f As frmWrite = ShowLibrary("Жил-был кот.")
        Try
            Dim key As String = kbLibrary.Libb.Keys.Single()
            Assert.True(WaitFor(Function() kbLibrary.Libb(key).status = kbProject.ProjectStatus.Ready))
            Dim saved As Date = File.GetLastWriteTimeUtc(key)

            f.lmCleradDicCache.PerformClick()

            Assert.False(kbLibrary.Libb(key).Stat.Ready)
            Assert.True(WaitFor(Function() kbLibrary.Libb(key).status = kbProject.ProjectStatus.Ready))
            Assert.True(kbLibrary.Libb(key).Stat.Ready)
            Assert.True(File.GetLastWriteTimeUtc(key) > saved)
        Finally
            CloseLibrary(f)
        End Try
    End Sub

    ''' <summary>
    ''' A two-chapter project written to MP3: a file a chapter named from the patterns, with ID3v2
    ''' (title first; version 2.4 chosen, so frame sizes are synchsafe, the cover's too) and ID3v1
    ''' tags, a playlist, and audio sox reads back that is longer for the longer chapter.
    ''' </summary>
    <Fact>
    Public Sub WritesChaptersToMp3()
        Dim f As frmWrite = ShowLibrary("Жил-был кот.", "Однажды кот пошёл гулять в лес и встретил там ежа. Они подружились и вместе пили чай до самого вечера.")
        Dim tags As String = SettingsContainer.Settings.Audio.MP3.Tags
        Dim v24() As String = Split(tags, ChrW(31))
        v24(3) = "4"
        SettingsContainer.Settings.Audio.MP3.Tags = Join(v24, ChrW(31))
        Try
            f.btnWriteProj_Click(f.btnWriteProj, EventArgs.Empty)
            Assert.True(WaitFor(Function() File.Exists(Chapter(2)) AndAlso Not f.btnStop.Enabled))

            Dim folder As String = Path.GetDirectoryName(Chapter(1))
            Assert.Equal(2, Directory.GetFiles(folder, "*.mp3").Length)
            Assert.True(File.Exists(Path.Combine(folder, "Автор - Сказка.m3u")))
            For n As Integer = 1 To 2
                Dim bytes As Byte() = File.ReadAllBytes(Chapter(n))
                Assert.Equal("ID3", Text.Encoding.ASCII.GetString(bytes, 0, 3))
                ' The tag's size (after its 10-byte header) leads to the first MPEG frame.
                Assert.Equal(&HFF, bytes(10 + (CInt(bytes(6)) << 21 Or CInt(bytes(7)) << 14 Or CInt(bytes(8)) << 7 Or bytes(9))))
                Assert.Equal("TAG", Text.Encoding.ASCII.GetString(bytes, bytes.Length - 128, 3))
                Assert.Contains("Глава " & n, Text.Encoding.GetEncoding(1251).GetString(bytes, 0, 200))
            Next
            ' The frames of the first file, walked by their sizes: the comment and the link each
            ' follow an empty description.
            Dim tag As Byte() = File.ReadAllBytes(Chapter(1))
            Dim frames As New Dictionary(Of String, String)
            Dim pos As Integer = 10
            While pos < 10 + (CInt(tag(6)) << 21 Or CInt(tag(7)) << 14 Or CInt(tag(8)) << 7 Or tag(9)) AndAlso tag(pos) <> 0
                Dim size As Integer = CInt(tag(pos + 4)) << 21 Or CInt(tag(pos + 5)) << 14 Or CInt(tag(pos + 6)) << 7 Or tag(pos + 7)
                frames.Add(Text.Encoding.ASCII.GetString(tag, pos, 4), Text.Encoding.GetEncoding(1251).GetString(tag, pos + 10, size))
                pos += 10 + size
            End While
            Assert.Equal(ChrW(0) & "Глава 1" & ChrW(0), frames("TIT2"))
            Assert.StartsWith(ChrW(0) & "eng" & ChrW(0) & "BelviNia v", frames("COMM"), StringComparison.Ordinal)
            Assert.StartsWith(ChrW(0) & ChrW(0) & "http", frames("WXXX"), StringComparison.Ordinal)
            Assert.True(frames("APIC").Length > 1000)
            Dim len1 As Double = Double.Parse(Run("sox", "--i -D """ & Chapter(1) & """"), Globalization.CultureInfo.InvariantCulture)
            Dim len2 As Double = Double.Parse(Run("sox", "--i -D """ & Chapter(2) & """"), Globalization.CultureInfo.InvariantCulture)
            Assert.InRange(len1, 0.5, len2 - 1)
        Finally
            SettingsContainer.Settings.Audio.MP3.Tags = tags
            CloseLibrary(f)
        End Try
    End Sub

    ''' <summary>
    ''' The DSP chain through sox with background music from the mixer's playlist, as the options
    ''' page's OK leaves the settings with no SoX effect ticked: two chapters are written at once,
    ''' each with its own music source over the one playlist, through SoX\sox.exe beside the
    ''' program; each cue sheet names the music track with INDEX frames 00-74, and the music's tone
    ''' ends the file.
    ''' </summary>
    <Fact>
    Public Sub WritesThroughDspChainWithBackgroundMusic()
        Dim f As frmWrite = ShowLibrary("Жил-был кот.", "Кот ушёл.")
        Dim music As String = Path.Combine(TestData.DataFolder(), "music.wav")
        ' Shorter than a chapter, so the track starts again under it.
        Run("sox", "-n -r 22050 -c 1 """ & music & """ synth 7 sine 330")
        With SettingsContainer.Settings.Audio
            .WriteThreads = 2
            .EnableDSP = True
            .SoX.Mixer.Enabled = True
            .SoX.Mixer.CueLog = True
            .SoX.Mixer.SingleStream = False
            .SoX.Mixer.PLayList = music
        End With
        Try
            Using o As New frmOptions
                o.Show()
                o.btnOK.PerformClick()
            End Using
            f.btnWriteProj_Click(f.btnWriteProj, EventArgs.Empty)
            Assert.True(WaitFor(Function() File.Exists(Chapter(2)) AndAlso Not f.btnStop.Enabled))

            For n As Integer = 1 To 2
                Dim cue As String = File.ReadAllText(Path.ChangeExtension(Chapter(n), "cue"), Text.Encoding.Default)
                Assert.Contains("music.wav", cue)
                Dim frames As Integer() = Text.RegularExpressions.Regex.Matches(cue, "INDEX 01 \d+:\d\d:(\d\d)").Cast(Of Text.RegularExpressions.Match).Select(Function(m) CInt(m.Groups(1).Value)).ToArray
                Assert.True(frames.Length > 1 AndAlso frames.All(Function(x) x < 75), cue)
            Next
            ' Rough frequency of the last half second, where the music plays on after the voice.
            Dim stat As String = Run("sh", "-c ""sox '" & Chapter(1) & "' -n trim -0.5 stat 2>&1""")
            Dim hz As Integer = Integer.Parse(stat.Split({vbLf}, StringSplitOptions.None).Single(Function(l) l.StartsWith("Rough")).Split(":"c)(1).Trim())
            Assert.InRange(hz, 250, 420)
        Finally
            CloseLibrary(f)
            With SettingsContainer.Settings.Audio
                .WriteThreads = 1
                .EnableDSP = False
                .SoX.Mixer.Enabled = False
                .SoX.Mixer.SingleStream = True
                .SoX.Mixer.PLayList = ""
            End With
        End Try
    End Sub

    ''' <summary>
    ''' A forced stop while the second of three chapters is written: the finished first file
    ''' stays, the unfinished one is deleted, the rest of the queue is dropped and the project is
    ''' no longer writing.
    ''' </summary>
    <Fact>
    Public Sub ForcedStopDeletesUnfinishedFile()
        Dim text As String = String.Concat(Enumerable.Repeat("Однажды кот пошёл гулять в лес и встретил там ежа. ", 40))
        Dim f As frmWrite = ShowLibrary("Жил-был кот.", text, text)
        Try
            f.btnWriteProj_Click(f.btnWriteProj, EventArgs.Empty)
            Assert.True(WaitFor(Function() File.Exists(Chapter(1)) AndAlso Not f.ListStat.Items.ContainsKey(Chapter(1))))

            f.tStopForced.PerformClick()

            Assert.False(f.btnStop.Enabled)
            Assert.True(File.Exists(Chapter(1)))
            Assert.False(File.Exists(Chapter(2)))
            Assert.False(File.Exists(Chapter(3)))
            Assert.Equal(kbProject.ProjectStatus.Ready, kbLibrary.Libb.Values.Single().status)
        Finally
            CloseLibrary(f)
        End Try
    End Sub

    ''' <summary>
    ''' The finish action "run auto.cmd": chosen in the menu, the command file saved in its editor,
    ''' then run after writing with the output folder, the book's folder and its playlist.
    ''' </summary>
    <Fact>
    Public Sub RunsAutoCmdWhenWritingFinishes()
        Dim f As frmWrite = ShowLibrary("Жил-был кот.")
        Dim cmd As String = Path.Combine(TestData.DataFolder(), "auto.cmd"), result As String = cmd & ".out"
        Try
            File.WriteAllText(cmd, "")
            Run("chmod", "+x """ & cmd & """")
            f.aaRunCmd.PerformClick()
            Dim editor As frmCmdEdit = Application.OpenForms.OfType(Of frmCmdEdit).Single()
            editor.TextBox1.Text = "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" ""$2"" ""$3"" > """ & result & """" & vbLf
            editor.btnSave.PerformClick()

            f.btnWriteProj_Click(f.btnWriteProj, EventArgs.Empty)
            Assert.True(WaitFor(Function() File.Exists(result) AndAlso File.ReadAllLines(result).Length = 3))

            Dim folder As String = Path.GetDirectoryName(Chapter(1))
            Assert.Equal({SettingsContainer.Settings.Write.OutputFolder, folder, folder & "\Автор - Сказка.m3u"}, File.ReadAllLines(result))
        Finally
            CloseLibrary(f)
            SettingsContainer.Settings.Write.AutoAction = "False|0|0"
            File.Delete(cmd)
        End Try
    End Sub

End Class
