' Manages three checked lists of VST plugins (voice, player and master) and keeps them in the
' settings between sessions. On close, each list is written as newline-joined
' "FileName;ID;checked" records. On load, those records are parsed back into plugins. Paint draws
' grey connector lines between the group boxes. The buttons add a voice plugin under a freshly
' generated unique ID, remove the selected one, or open its editor.
Imports Jacobi.Vst.Core

Namespace belvinia
Public Class frmAudioConsole
    ''' <summary>
    ''' One format instance shared by every plugin this form constructs, both restored and newly
    ''' added.
    ''' </summary>
    Private fmt As kbTextToSpeech.kbTTSFMT = New kbTextToSpeech.kbTTSFMT(44100, 32, 2)
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmAudioConsole_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim vst As New List(Of String)
        ' The checked flag is looked up by the item's index, because the checked state lives on
        ' the list, not on the plugin.
        For Each p As VstPlugin In Me.vstvoice.Items
            vst.Add(p.FileName & ";" & p.ID & ";" & vstvoice.GetItemChecked(vstvoice.Items.IndexOf(p)))
        Next
        kbs.Settings.VSTvoice = Join(vst.ToArray, vbNewLine)
        vst.Clear()
        For Each p As VstPlugin In Me.vstPlayer.Items
            vst.Add(p.FileName & ";" & p.ID & ";" & vstPlayer.GetItemChecked(vstPlayer.Items.IndexOf(p)))
        Next
        kbs.Settings.VSTdj = Join(vst.ToArray, vbNewLine)
        vst.Clear()
        For Each p As VstPlugin In Me.vstMaster.Items
            vst.Add(p.FileName & ";" & p.ID & ";" & vstMaster.GetItemChecked(vstMaster.Items.IndexOf(p)))
        Next
        kbs.Settings.VSTmaster = Join(vst.ToArray, vbNewLine)
        vst.Clear()
    End Sub

    Private Sub frmAudioConsole_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Splitting an empty setting gives one empty string, which the length check below skips,
        ' so the list stays empty.
        Dim vst() As String = Split(kbs.Settings.VSTvoice, vbNewLine)
        Dim i As Integer
        For Each v As String In vst
            Dim line() As String = Split(v, ";")
            ' Records without exactly three fields are ignored rather than raising an error.
            If line.Length <> 3 Then Continue For
            ' Restored plugins get their stored ID directly, unlike Button1, which builds a new
            ' one.
            i = Me.vstvoice.Items.Add(New VstPlugin(line(0), fmt, line(1), True))
            Me.vstvoice.SetItemChecked(i, CBool(line(2)))
        Next
        vst = Split(kbs.Settings.VSTdj, vbNewLine)
        For Each v As String In vst
            Dim line() As String = Split(v, ";")
            If line.Length <> 3 Then Continue For
            i = Me.vstPlayer.Items.Add(New VstPlugin(line(0), fmt, line(1), True))
            Me.vstPlayer.SetItemChecked(i, CBool(line(2)))
        Next
        vst = Split(kbs.Settings.VSTmaster, vbNewLine)
        For Each v As String In vst
            Dim line() As String = Split(v, ";")
            If line.Length <> 3 Then Continue For
            i = Me.vstMaster.Items.Add(New VstPlugin(line(0), fmt, line(1), True))
            Me.vstMaster.SetItemChecked(i, CBool(line(2)))
        Next
    End Sub

    Private Sub frmAudioConsole_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ConnectGB(e.Graphics, Me.GroupBox7, Me.GroupBox1)
        ConnectGB(e.Graphics, Me.GroupBox1, Me.GroupBox2)
        ConnectGB(e.Graphics, Me.GroupBox2, Me.GroupBox6)
        ConnectGB(e.Graphics, Me.GroupBox3, Me.GroupBox4)
        ConnectGB(e.Graphics, Me.GroupBox4, Me.GroupBox5)
        ConnectGB(e.Graphics, Me.GroupBox5, Me.GroupBox6)
    End Sub

    Private Sub ConnectGB(ByVal g As Graphics, ByVal b1 As GroupBox, ByVal b2 As GroupBox)
        Dim p1 As Point = Nothing
        p1.X = b1.Bounds.Right + 1
        ' Vertical midpoint of the box, e.g. Top 10 and Height 100 give Bottom 110 and Y 60; p2
        ' uses its own box, so the line can slant.
        p1.Y = CInt(b1.Bounds.Bottom - b1.Height / 2)
        Dim p2 As Point = Nothing
        p2.X = b2.Bounds.Left - 2
        p2.Y = CInt(b2.Bounds.Bottom - b2.Height / 2)
        ' Antialiasing is only on for the line, so the 3x3 squares centred on each endpoint are
        ' drawn crisp.
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.DrawLine(Pens.DarkGray, p1, p2)
        g.SmoothingMode = Drawing2D.SmoothingMode.Default
        g.FillRectangle(Brushes.DarkGray, p1.X - 1, p1.Y - 1, 3, 3)
        g.FillRectangle(Brushes.DarkGray, p2.X - 1, p2.Y - 1, 3, 3)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim fd As New OpenFileDialog
        fd.Filter = "VST plugin (*.dll)|*.dll"
        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim vst As New VstPlugin(fd.FileName, fmt, Nothing, False)
            Dim rnd As New Random
            Dim vstfile As String = "_" & IO.Path.GetFileNameWithoutExtension(fd.FileName)
            ' Produces IDs like "(voice_123456_Reverb)" for Reverb.dll; Next's upper bound is
            ' exclusive, so the number is 100000 to 999998.
            Dim vstid As String = "(voice_" & rnd.Next(100000, 999999) & vstfile & ")"
            ' Redraws the number while any file in VSTbanks, of any extension, already uses the
            ' ID; with no folder there is nothing to check.
            While IO.Directory.Exists(kbDataFolder.appPath & "\VSTbanks") AndAlso IO.Directory.GetFiles(kbDataFolder.appPath & "\VSTbanks", vstid & ".*").Length > 0
                vstid = "(voice_" & rnd.Next(100000, 999999) & vstfile & ")"
            End While
            vst.ID = vstid
            Me.vstvoice.Items.Add(vst)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Me.vstvoice.SelectedItem IsNot Nothing Then
            Me.vstvoice.Items.Remove(Me.vstvoice.SelectedItem)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Me.vstvoice.SelectedItem Is Nothing Then Exit Sub
        ' The wait cursor stays up until ShowUI returns.
        Me.Cursor = Cursors.WaitCursor
        Dim vst As VstPlugin = CType(Me.vstvoice.SelectedItem, VstPlugin)
        vst.ShowUI()
        Me.Cursor = Cursors.Default
    End Sub
End Class
End Namespace
