' Edits an ordered, checkable list of VST plugins and turns it to and from text through
' PluginString. Plugins added from a file get a fresh ID built from idPrefix. The properties
' button opens a plugin's UI, preferring the live instance in the running mix chain that idPrefix
' selects. vList.Tag carries the last selected index from SelectedIndexChanged into MouseClick.
Namespace belvinia
Friend Class kbVSTlist
    ''' <summary>
    ''' Text form is one line per plugin in list order, "file;id;checked", joined with CRLF, e.g.
    ''' "C:\fx\Reverb.dll;(voice_345678_Reverb);True".
    ''' </summary>
    Public Property PluginString As String
        Get
            Dim Str As New List(Of String)
            Dim Plugin As VstPlugin
            For Each Plugin In vList.Items
                ' The check state is read from the list box row, not from Plugin.Checked, so it
                ' reflects what the user ticked.
                Str.Add(Plugin.FileName & ";" & Plugin.ID & ";" & vList.GetItemChecked(vList.Items.IndexOf(Plugin)))
            Next
            Return Join(Str.ToArray, vbCrLf)
        End Get
        Set(value As String)
            ' Setting replaces the whole list; lines without exactly three fields are skipped, so
            ' an empty string leaves the list empty.
            vList.Items.Clear()
            Dim arr() As String
            Dim i As Integer
            Dim Str() As String = Split(value, vbCrLf)
            Dim Plugin As VstPlugin
            ' Controls stay disabled while plugins load; Finally re-enables them even if a plugin
            ' constructor throws, and the exception still reaches the caller.
            vList.Enabled = False
            ToolStrip1.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            vList.Cursor = Cursors.WaitCursor
            Try
            For Each s As String In Str
                arr = Split(s, ";")
                If arr.Length = 3 Then
                    Plugin = New VstPlugin(arr(0), Me.format, arr(1), True)
                    ' The third field is converted implicitly to Boolean, so it must be text such
                    ' as "True" or "False".
                    Plugin.Checked = arr(2)
                    i = vList.Items.Add(Plugin)
                    vList.SetItemChecked(i, Plugin.Checked)
                End If
            Next
            Finally
            vList.Enabled = True
            ToolStrip1.Enabled = True
            Me.Cursor = Cursors.Default
            vList.Cursor = Cursors.Default
            End Try
        End Set
    End Property
    Private Sub tProp_Click(sender As Object, e As EventArgs) Handles tProp.Click
        If vList.SelectedItem Is Nothing Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim Vst As VstPlugin = vList.SelectedItem
        ' While frmRead shows a mix, the list item is swapped for the running plugin with the same
        ' ID in the chain chosen by idPrefix, so the UI edits the live instance; an unknown prefix
        ' keeps the list item.
        If frmRead.Visible AndAlso frmRead.Mix IsNot Nothing Then
            Dim plChain As VSTChain
            If idPrefix = "voice" Then
                plChain = frmRead.Mix.VoicePlugins
            ElseIf idPrefix = "player" Then
                plChain = frmRead.Mix.MusicPlugins
            ElseIf idPrefix = "master" Then
                plChain = frmRead.Mix.MasterPlugins
            Else
                plChain = Nothing
            End If
            If plChain IsNot Nothing Then
                For Each plg As VstPlugin In plChain
                    If plg.ID = Vst.ID Then
                        Vst = plg
                        Exit For
                    End If
                Next
            End If
        End If

        Vst.ShowUI()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub tDel_Click(sender As Object, e As EventArgs) Handles tDel.Click
        If vList.SelectedItem IsNot Nothing Then
            vList.Items.Remove(vList.SelectedItem)
        End If
    End Sub
    Private Sub vList_MouseClick(sender As Object, e As MouseEventArgs) Handles vList.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Try
                Dim i As Integer = vList.SelectedIndex
                ' Toggles the check only when the click lands within the left 14 pixels and the
                ' selected index differs from the one stored in Tag; errors, such as an index of
                ' -1, are swallowed.
                If vList.Tag <> i AndAlso e.X < 14 Then 'CheckBox clicked
                    vList.SetItemChecked(i, Not vList.GetItemChecked(i))
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub
    Private Sub vList_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles vList.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            tProp_Click(tProp, New EventArgs)
        End If
    End Sub
    Private Sub vList_MouseDown(sender As Object, e As MouseEventArgs) Handles vList.MouseDown

    End Sub
    Private Sub vList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles vList.SelectedIndexChanged
        ' Up is off for the first row, Down for the last row or when nothing is selected.
        vList.Tag = vList.SelectedIndex
        tDel.Enabled = (vList.SelectedItem IsNot Nothing)
        tProp.Enabled = tDel.Enabled
        tUP.Enabled = vList.SelectedIndex > 0
        tDOWN.Enabled = vList.SelectedIndex < vList.Items.Count - 1 And vList.SelectedIndex >= 0
    End Sub
    ''' <summary>
    ''' Chooses the mix chain in tProp_Click and starts every generated plugin ID.
    ''' </summary>
    Property idPrefix As String = ""
    Private Sub tAddFile_Click(sender As Object, e As EventArgs) Handles tAddFile.Click
        Dim o As New OpenFileDialog

        o.Filter = "VST plugin (*.dll)|*.dll"
        If Not String.IsNullOrEmpty(Settings.Audio.VST.LastDir) AndAlso System.IO.Directory.Exists(Settings.Audio.VST.LastDir) Then
            o.InitialDirectory = Settings.Audio.VST.LastDir
        End If
        If o.ShowDialog = Windows.Forms.DialogResult.OK Then
            Settings.Audio.VST.LastDir = IO.Path.GetDirectoryName(o.FileName)
            Try
                Dim Plugin As New VstPlugin(o.FileName, Me.format, Nothing, False)
                Dim r As New Random
                Dim fid As String = "_" & IO.Path.GetFileNameWithoutExtension(o.FileName)
                ' ID form is "(prefix_NNNNNN_name)", e.g. prefix "voice", number 345678 and
                ' Reverb.dll give "(voice_345678_Reverb)"; the loop draws a new number while any
                ' file in the VSTbanks folder is named with that ID.
                Dim id As String = "(" & idPrefix & "_" & r.Next(100000, 999999) & fid & ")"

                While IO.Directory.Exists(appPath("") & "\VSTbanks") AndAlso IO.Directory.GetFiles(appPath("") & "\VSTbanks", id & ".*").Length > 0
                    id = "(" & idPrefix & "_" & r.Next(100000, 999999) & fid & ")"
                End While
                Plugin.ID = id
                vList.Items.Add(Plugin)
                vList.SelectedItem = Plugin
                ' The new plugin becomes the selected row and starts checked.
                vList.SetItemChecked(vList.SelectedIndex, True)
            Catch ex As Exception
                MessageBox.Show("Ошибка при инициализации плагина." & vbCrLf & _
                "Файл не поддерживается, либо не является VST плагином" & vbCrLf & vbCrLf & ex.Message, "VST.NET", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    Private Sub tUP_Click(sender As Object, e As EventArgs) Handles tUP.Click
        Dim i As Integer = vList.SelectedIndex
        If i <= 0 Then Exit Sub
        ' The check state is saved first because removing and reinserting the item loses it; it is
        ' restored at the new index.
        Dim c As Boolean = vList.GetItemChecked(i)
        Dim o = vList.SelectedItem
        vList.Items.Remove(o)
        vList.Items.Insert(i - 1, o)
        vList.SelectedIndex = i - 1
        vList.SetItemChecked(vList.SelectedIndex, c)

    End Sub
    Private Sub tDOWN_Click(sender As Object, e As EventArgs) Handles tDOWN.Click
        Dim i As Integer = vList.SelectedIndex
        ' Exits when nothing is selected or the row is already last.
        If i < 0 Or i >= vList.Items.Count - 1 Then Exit Sub
        Dim c As Boolean = vList.GetItemChecked(i)
        Dim o = vList.SelectedItem
        vList.Items.Remove(o)
        vList.Items.Insert(i + 1, o)
        vList.SelectedIndex = i + 1
        vList.SetItemChecked(vList.SelectedIndex, c)

    End Sub

    ''' <summary>
    ''' Format handed to every VstPlugin this list creates.
    ''' </summary>
    Friend format As New kbTextToSpeech.kbTTSFMT(44100, 32, 2)
End Class
End Namespace
