Namespace belvinia
''' <summary>
''' Reader: shows a project's chapters and text and reads them aloud with the chosen voice
''' (kbTextToSpeech.SpeakTest), chapter after chapter from the selected one. Mix is the audio mixer
''' of the playback chain while one runs with DSP (kbVSTlist opens plug-in settings on it); this
''' window plays without one, so it stays Nothing.
''' </summary>
Friend Class frmRead

    Friend Mix As kbAudioVSTmixer
    Private Proj As kbProject
    Private Reading As Boolean = False

    ''' <summary>
    ''' Opens the reader on the project file, or with no project when file is Nothing. The project's
    ''' bookmark selects the chapter to start from.
    ''' </summary>
    Friend Sub ShowProj(ByVal file As String)
        StopReading()
        ListBox1.Items.Clear()
        TextBox1.Clear()
        Proj = Nothing
        If Not String.IsNullOrEmpty(file) Then
            Proj = kbProject.LoadProj(file, True)
            If Proj.IsInvalid Then
                Proj = Nothing
            Else
                For Each b As kbProject.kbProjectBlock In Proj.Blocks
                    ListBox1.Items.Add(b.Name)
                Next
            End If
        End If
        If Proj Is Nothing Then
            Text = "BelviNia - чтение"
        Else
            Text = "BelviNia - чтение - " & Proj.Info.Name
            If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = If(Proj.BookMark >= 0 AndAlso Proj.BookMark < ListBox1.Items.Count, Proj.BookMark, 0)
        End If
        btnPlay.Enabled = ListBox1.Items.Count > 0
        If Not Visible Then Show()
        Activate()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If Proj Is Nothing OrElse ListBox1.SelectedIndex < 0 Then Exit Sub
        Proj.BookMark = ListBox1.SelectedIndex
        TextBox1.Text = Proj.Blocks(ListBox1.SelectedIndex).Text
        TextBox1.Select(0, 0)
    End Sub

    Private Sub SpeakSelected()
        If Proj Is Nothing OrElse ListBox1.SelectedIndex < 0 Then Exit Sub
        kbTextToSpeech.SpeakTest.Speak(Proj.Blocks(ListBox1.SelectedIndex).Text)
    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        If Proj Is Nothing OrElse ListBox1.SelectedIndex < 0 Then Exit Sub
        Reading = True
        btnPlay.Enabled = False
        btnStop.Enabled = True
        SpeakSelected()
        tmrNext.Enabled = True
    End Sub

    Private Sub StopReading()
        tmrNext.Enabled = False
        If Reading Then kbTextToSpeech.SpeakTest.Shutup()
        Reading = False
        btnStop.Enabled = False
        btnPlay.Enabled = ListBox1.Items.Count > 0
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        StopReading()
    End Sub

    ''' <summary>When the voice has finished a chapter, the next one is read.</summary>
    Private Sub tmrNext_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrNext.Tick
        If Not Reading OrElse kbTextToSpeech.SpeakTest.Speaking Then Exit Sub
        If ListBox1.SelectedIndex < ListBox1.Items.Count - 1 Then
            ListBox1.SelectedIndex += 1
            SpeakSelected()
        Else
            StopReading()
        End If
    End Sub

    Private Sub frmRead_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        StopReading()
    End Sub

End Class
End Namespace
