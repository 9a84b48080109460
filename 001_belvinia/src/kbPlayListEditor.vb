' A playlist editor control that holds audio file paths in a list box and exposes them as
' newline-separated text through PlayList, alongside shuffle, single-stream, cue-log and crossfade
' options backed by child controls. Entries come from file and folder dialogs, drag-and-drop, or
' parsed M3U and PLS files, whose relative paths are resolved against the playlist's own folder.
' The last folder chosen is kept in the shared mixer settings so the next dialog opens there. The
' list can be saved back out as an M3U file that addm3u can read again.
Namespace belvinia
Class kbPlayListEditor

    ''' <summary>
    ''' Passes the new Enabled state down to every direct child before the base raises
    ''' EnabledChanged, so handlers already see the children updated.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        For Each C As Control In Me.Controls
            C.Enabled = Me.Enabled
        Next
        MyBase.OnEnabledChanged(e)
    End Sub
    ''' <summary>
    ''' The getter joins the items with vbNewLine, so items "a" and "b" give "a" &amp; vbNewLine
    ''' &amp; "b". The setter splits on the same separator and drops empty pieces, so blank lines
    ''' never become items.
    ''' </summary>
    Public Property PlayList As String
        Get
            If ListBox1.Items.Count = 0 Then
                Return ""
            End If

            Dim M(ListBox1.Items.Count - 1) As String
            ListBox1.Items.CopyTo(M, 0)
            ' Assigning to the property name inside Get sets the value that is returned.
            PlayList = Join(M, vbNewLine)
        End Get
        Set(value As String)
            ListBox1.Items.Clear()
            Dim ARR() = Split(value, vbNewLine)

            ListBox1.BeginUpdate()
            For Each s In ARR
                If Not String.IsNullOrEmpty(s) Then
                    ListBox1.Items.Add(s)
                End If
            Next
            ListBox1.EndUpdate()
        End Set
    End Property


    Public Property Shuffle As Boolean
        Get
            Return tShuffle.Checked
        End Get
        Set(ByVal value As Boolean)
            tShuffle.Checked = value
        End Set
    End Property

    Public Property SingleStream As Boolean
        Get
            Return tSingleStream.Checked
        End Get
        Set(ByVal value As Boolean)
            tSingleStream.Checked = value
        End Set
    End Property

    Public Property CueLog As Boolean
        Get
            Return tCUE.Checked
        End Get
        Set(ByVal value As Boolean)
            tCUE.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' The setter clamps the value to the range 0 to Maximum: with Maximum 10, 50 becomes 10 and -2
    ''' becomes 0.
    ''' </summary>
    Public Property Xfade As Single
        Get
            Return NumericUpDown1.Value
        End Get
        Set(value As Single)
            If value > NumericUpDown1.Maximum Then
                NumericUpDown1.Value = NumericUpDown1.Maximum
            ElseIf value < 0 Then
                NumericUpDown1.Value = 0
            Else
                NumericUpDown1.Value = value
            End If

        End Set
    End Property

    Private Sub tClear_Click(sender As Object, e As EventArgs) Handles tClear.Click
        ' The confirmation prompt appears only when there is something to clear.
        If ListBox1.Items.Count > 0 Then
            If MessageBox.Show("Очистить список?", "BelviNia", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ListBox1.Items.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads a PLS file and takes only the FileN= entries: "File1=track.mp3" yields "track.mp3",
    ''' which is then resolved against the playlist's folder. Entries that don't exist on disk are
    ''' skipped.
    ''' </summary>
    Private Sub addPLS(p As String)
        Dim PLS = IO.File.ReadAllText(p, System.Text.Encoding.Default)
        ' Splitting on both CRLF and LF accepts playlists written with either line ending.
        Dim SA = PLS.Split({vbCrLf, vbLf}, StringSplitOptions.None)
        Dim R As New System.Text.RegularExpressions.Regex("File\d+=(?<fn>.+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)


        Dim folder = IO.Path.GetDirectoryName(p)

        For Each s In SA

            If R.IsMatch(s) Then
                s = R.Match(s).Groups("fn").Value
                ' The Try around path handling skips any entry whose path text makes the path APIs
                ' throw, instead of aborting the whole load.
                Try
                    If String.IsNullOrEmpty(s) Then
                        Continue For
                    End If

                    If IO.Path.IsPathRooted(s) Then
                        If Not IO.File.Exists(s) Then
                            Continue For
                        End If
                        ListBox1.Items.Add(s)
                    Else
                        s = IO.Path.Combine(folder, s)
                        If IO.File.Exists(s) Then
                            ListBox1.Items.Add(s)
                        End If
                    End If
                Catch ex As Exception
                    Continue For
                End Try

            End If
        Next


    End Sub

    ''' <summary>
    ''' Treats each line that does not start with "#" as a path. A blank line combines to the folder
    ''' itself, which fails File.Exists and is dropped.
    ''' </summary>
    Private Sub addm3u(p As String)
        Dim M3U = IO.File.ReadAllText(p, System.Text.Encoding.Default)
        Dim SA = M3U.Split({vbCrLf, vbLf}, StringSplitOptions.None)

        Dim folder = IO.Path.GetDirectoryName(p)

        For Each s In SA

            If s.StartsWith("#") Then
                Continue For
            End If

            Try
                If IO.Path.IsPathRooted(s) Then
                    If Not IO.File.Exists(s) Then
                        Continue For
                    End If
                    ListBox1.Items.Add(s)
                Else
                    s = IO.Path.Combine(folder, s)
                    If IO.File.Exists(s) Then
                        ListBox1.Items.Add(s)
                    End If
                End If
            Catch ex As Exception
                Continue For
            End Try


        Next
    End Sub

    Private Sub tAddFile_Click(sender As Object, e As EventArgs) Handles tAddFile.Click
        Dim OFD As New OpenFileDialog
        OFD.Multiselect = True


        If Not String.IsNullOrEmpty(SettingsContainer.Settings.Audio.SoX.Mixer.LastDir) AndAlso IO.Directory.Exists(SettingsContainer.Settings.Audio.SoX.Mixer.LastDir) Then
            OFD.InitialDirectory = SettingsContainer.Settings.Audio.SoX.Mixer.LastDir
        End If
        Dim S As New System.Text.StringBuilder
        ' Builds a pattern list from the supported extensions, which carry their leading dot:
        ' ".mp3" and ".wav" give "*.mp3;*.wav", then the playlist patterns are appended.
        For i As Integer = 0 To kbSoxAudioSource.SupportedExt.Length - 1
            S.Append("*")
            S.Append(kbSoxAudioSource.SupportedExt(i))
            If i < kbSoxAudioSource.SupportedExt.Length - 1 Then
                S.Append(";")
            End If
        Next
        S.Append(";*.m3u;*.pls")
        OFD.Filter = "Аудиофайлы (" & S.ToString & ")|" & S.ToString

        If OFD.ShowDialog = DialogResult.OK Then
            ' The remembered folder is taken from the first selected file.
            SettingsContainer.Settings.Audio.SoX.Mixer.LastDir = IO.Path.GetDirectoryName(OFD.FileName)
            For Each f In OFD.FileNames
                If IO.Path.GetExtension(f).ToLower = ".pls" Then
                    addPLS(f)
                ElseIf IO.Path.GetExtension(f).ToLower = ".m3u" Then
                    addm3u(f)
                Else
                    ' Plain audio files are added directly without an existence check, while
                    ' playlist files are expanded into their entries.
                    ListBox1.Items.Add(f)
                End If
            Next


        End If
    End Sub

    Private Sub tAddFolder_Click(sender As Object, e As EventArgs) Handles tAddFolder.Click
        Dim FBD As New FolderBrowserDialog

        If Not String.IsNullOrEmpty(SettingsContainer.Settings.Audio.SoX.Mixer.LastDir) AndAlso IO.Directory.Exists(SettingsContainer.Settings.Audio.SoX.Mixer.LastDir) Then
            FBD.SelectedPath = SettingsContainer.Settings.Audio.SoX.Mixer.LastDir
        End If
        FBD.ShowNewFolderButton = False

        If FBD.ShowDialog = DialogResult.OK Then
            SettingsContainer.Settings.Audio.SoX.Mixer.LastDir = FBD.SelectedPath
            ' The folder path itself is stored as one item; it is not expanded into files here,
            ' unlike a dropped folder.
            ListBox1.Items.Add(FBD.SelectedPath)
        End If
    End Sub

    Private Sub ListBox1_DragDrop(sender As Object, e As DragEventArgs) Handles ListBox1.DragDrop

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim myFiles() As String
            ' Assign the files to an array.  
            myFiles = e.Data.GetData(DataFormats.FileDrop)
            ' Loop through the array and add the files to the list.  
            For Each f In myFiles
                ' A dropped folder is searched recursively and only files with a supported
                ' extension are kept. Dropped playlist files are not parsed, and are added only if
                ' their extension is in the supported list.
                If IO.Directory.Exists(f) Then
                    For Each df In IO.Directory.GetFiles(f, "*.*", IO.SearchOption.AllDirectories)
                        If kbSoxAudioSource.SupportedExt.Contains(IO.Path.GetExtension(df).ToLower) Then
                            ListBox1.Items.Add(df)

                        End If
                    Next

                Else
                    If kbSoxAudioSource.SupportedExt.Contains(IO.Path.GetExtension(f).ToLower) Then
                        ListBox1.Items.Add(f)
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub ListBox1_DragEnter(sender As Object, e As DragEventArgs) Handles ListBox1.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Setting an effect here is what lets the list box accept the drop; any other data is
            ' left with no effect and is refused.
            e.Effect = DragDropEffects.Link
        End If
    End Sub

    Private Sub ListBox1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseDoubleClick
        If ListBox1.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Try
            ' Opens the entry with its shell association; any failure is ignored.
            Process.Start(ListBox1.SelectedItem.ToString)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        tDel.Enabled = ListBox1.SelectedIndices.Count > 0

    End Sub

    Private Sub tDel_Click(sender As Object, e As EventArgs) Handles tDel.Click
        ' Removing from the highest selected index downward keeps the lower indices still to be
        ' removed pointing at the same items.
        For i As Integer = ListBox1.SelectedIndices.Count - 1 To 0 Step -1
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndices(i))
        Next

    End Sub

    Private Sub tSave_Click(sender As Object, e As EventArgs) Handles tSave.Click
        Dim SFD As New SaveFileDialog
        SFD.Filter = "Плейлист M3U (*.m3u)|*.m3u"
        Dim Contents As New System.Text.StringBuilder
        ' The header line starts with "#", so addm3u skips it when the saved file is loaded again.
        Contents.AppendLine("#EXTM3U")

        If SFD.ShowDialog = DialogResult.OK Then
            For Each i As String In ListBox1.Items
                Contents.AppendLine(i)
            Next
            ' Written with the same default encoding that addPLS and addm3u use for reading.
            IO.File.WriteAllText(SFD.FileName, Contents.ToString, System.Text.Encoding.Default)
        End If
    End Sub

    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub tLoad_Click(sender As Object, e As EventArgs) Handles tLoad.Click
        Dim OFD As New OpenFileDialog
        OFD.Multiselect = True

        Dim S As New System.Text.StringBuilder
        S.Append("*.m3u;*.pls")

        OFD.Filter = "Плейлист (" & S.ToString & ")|" & S.ToString

        If OFD.ShowDialog = DialogResult.OK Then
            ' Loading replaces the current list rather than appending to it, unlike tAddFile.
            ListBox1.Items.Clear()
            For Each f In OFD.FileNames
                If IO.Path.GetExtension(f).ToLower = ".pls" Then
                    addPLS(f)
                ElseIf IO.Path.GetExtension(f).ToLower = ".m3u" Then
                    addm3u(f)
                Else
                    ' A name typed past the playlist-only filter is added as a plain entry.
                    ListBox1.Items.Add(f)
                End If
            Next


        End If
    End Sub
End Class
End Namespace
