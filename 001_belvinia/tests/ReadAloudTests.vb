Imports belvinia

''' <summary>
''' Reading aloud (frmRead, opened by the main window's btnRead/lmRead): a prepared project is read
''' paragraph by paragraph from its bookmark through the playback chain into the output device.
''' </summary>
Public Class ReadAloudTests

    <Fact>
    Public Sub ReadsFromBookmarkAndSavesItWithTheProject()
        Dim data As String = TestData.DataFolder()
        TestData.ClearLibrary()
        ' The dictionary folders the program's start makes.
        Directory.CreateDirectory(Path.Combine(data, "Dic", "1"))
        Directory.CreateDirectory(Path.Combine(data, "Dic", "2"))
        ' A two-chapter project, prepared by the program's own processor as the library does.
        Dim p As New kbProject
        p.Info.Name = "Чтение"
        p.Blocks.Add("Глава 1", "Раз." & vbCrLf & "Два." & vbCrLf & "Три.")
        p.Blocks.Add("Глава 2", "Четыре." & vbCrLf & "Пять.")
        Dim pp As New TextProcessing.ProjectProcessor
        pp.UpdateDictionaries()
        pp.ProcessProject(pp.CreateTask(p))
        p.BookMark = 1
        Dim file As String = p.Save()

        ' Speech in the XML layout, which the stand-in engine reads without speaking its tags.
        SettingsContainer.Settings.TTS.XMLLayout = True
        Dim f As New frmRead
        Try
            f.ShowProj(file)
            Assert.Equal("Два.", f.TextBox1.SelectedText.Trim())
            Dim started As Date = Now
            f.btnPlay.PerformClick()
            ' Reading goes on by itself into the next chapter, at the pace of the audio the output
            ' device takes: "Два." and "Три." last over a second.
            WaitFor(Function() f.TextBox1.SelectedText.Trim() = "Четыре.", 30)
            Assert.Equal("Четыре.", f.TextBox1.SelectedText.Trim())
            Assert.InRange((Now - started).TotalSeconds, 0.8, 30)
            f.btnStop.PerformClick()
        Finally
            f.Close()
            SettingsContainer.Settings.TTS.XMLLayout = False
        End Try

        ' The next reading starts where this one stopped.
        Dim again As New frmRead
        Try
            again.ShowProj(file)
            Assert.Equal("Четыре.", again.TextBox1.SelectedText.Trim())
            ' With nothing selected in the library it opens empty, with nothing to play.
            again.ShowProj(Nothing)
            Assert.Equal("", again.TextBox1.Text)
            Assert.False(again.btnPlay.Enabled)
        Finally
            again.Close()
        End Try
    End Sub

End Class
