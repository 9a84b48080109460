' Provides a window for one loaded VST plugin, held in the plugin field, which must be set before
' the handlers run. It has a program list, Panel1, and toolbar buttons to load, save and restore
' presets. Selecting a program or loading a preset pushes the change into the plugin and then
' refreshes Panel1. A toggle button swaps Panel1 for a table of name labels and trackbars. The
' table is built once, on first use, and each trackbar movement is then written straight to the
' matching plugin parameter.
Namespace belvinia
Class frmVST
    Friend plugin As VstPlugin

    Private Sub frmVST_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmVST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
    Friend Sub LoadPresets()
        tProgramms.Items.Clear()
        ' Fills the list in program index order, so SelectedIndex later maps directly to the
        ' program number passed to SetProgram.
        For i As Integer = 0 To plugin.Plugin.PluginInfo.ProgramCount - 1
            tProgramms.Items.Add(CType(plugin.Plugin.PluginCommandStub, Global.Jacobi.Vst.Core.IVstPluginCommands20).GetProgramNameIndexed(i))
        Next
    End Sub

    Private Sub tUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tUndo.Click
        ' Tries the binary restore first and falls back to XML only when LoadBin returns False.
        If Not plugin.LoadBin("") Then
            plugin.LoadXML("")
        End If
        Panel1.Refresh()

    End Sub

    Private Sub tProgramms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tProgramms.SelectedIndexChanged
        plugin.Plugin.PluginCommandStub.SetProgram(tProgramms.SelectedIndex)
        Panel1.Refresh()
    End Sub

    Private Sub tProgramms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tProgramms.Click

    End Sub


    Private Sub addParams()
        TableLayoutPanel1.Visible = True
        Panel1.Visible = False
        TableLayoutPanel1.AutoScroll = True
        TableLayoutPanel1.GrowStyle = TableLayoutPanelGrowStyle.AddRows
        TableLayoutPanel1.VerticalScroll.Enabled = True
        TableLayoutPanel1.VerticalScroll.Visible = True

        For i As Integer = 0 To plugin.Plugin.PluginInfo.ParameterCount - 1
            Dim lbl As New Label With {.AutoSize = True}
            ' Each row is a label showing name=value followed by a trackbar; the label's Tag keeps
            ' the bare name so the handler can rebuild this text.
            lbl.Text = CType(plugin.Plugin.PluginCommandStub, Global.Jacobi.Vst.Core.IVstPluginCommands10).GetParameterName(i) & "=" & plugin.Plugin.PluginCommandStub.GetParameter(i)
            lbl.Tag = CType(plugin.Plugin.PluginCommandStub, Global.Jacobi.Vst.Core.IVstPluginCommands10).GetParameterName(i)
            ' Tag pairs the parameter index with its label, which is all Parameter_valuechanged
            ' needs to find both.
            Dim tr As New TrackBar With {.Orientation = Orientation.Horizontal, .TickStyle = TickStyle.None, .Tag = New Object() {i, lbl}, _
                                        .Minimum = 0, .Maximum = 1000, .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right}

            ' Scales the plugin's parameter value onto the 0 to 1000 track; for example, 0.25
            ' gives 250. The handler is attached after this, so setting the initial value does not
            ' write back to the plugin.
            tr.Value = plugin.Plugin.PluginCommandStub.GetParameter(i) * tr.Maximum
            TableLayoutPanel1.Controls.Add(lbl)
            TableLayoutPanel1.Controls.Add(tr)
            AddHandler tr.ValueChanged, AddressOf Parameter_valuechanged
        Next
    End Sub

    Private Sub Parameter_valuechanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If plugin Is Nothing Then Exit Sub
        If Not TypeOf sender Is TrackBar Then Exit Sub
        Dim tr As TrackBar = sender
        ' Maps the track back to a fraction, e.g. 375 / 1000 = 0.375, then reads the parameter
        ' back so the label shows the value the plugin actually holds.
        plugin.Plugin.PluginCommandStub.SetParameter(tr.Tag(0), tr.Value / tr.Maximum)
        Dim lbl As Label = tr.Tag(1)
        lbl.Text = lbl.Tag & "=" & plugin.Plugin.PluginCommandStub.GetParameter(tr.Tag(0))

    End Sub

    Private Sub ToolStripButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.CheckedChanged
        TableLayoutPanel1.Visible = ToolStripButton1.Checked
        Panel1.Visible = Not ToolStripButton1.Checked
        ' Builds the parameter table only the first time it is shown; later toggles just swap
        ' visibility.
        If TableLayoutPanel1.Controls.Count = 0 Then
            addParams()
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

    End Sub

    Private Sub tOpen_Click(sender As Object, e As EventArgs) Handles tOpen.Click
        Dim d As New OpenFileDialog With {.Filter = "VST Preset (*.bin;*.xml)|*.bin;*.xml"}
        If d.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The extension check is case-insensitive; any other extension loads nothing but still
            ' refreshes Panel1.
            If IO.Path.GetExtension(d.FileName).ToLower = ".bin" Then
                plugin.LoadBin(d.FileName)
            ElseIf IO.Path.GetExtension(d.FileName).ToLower = ".xml" Then
                plugin.LoadXML(d.FileName)
            End If
            Panel1.Refresh()


        End If
    End Sub

    Private Sub tSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tSave.Click
        Dim d As New SaveFileDialog With {.Filter = "Binary chunk (*.bin)|*.bin|XML (*.xml)|*.xml"}
        If d.ShowDialog = Windows.Forms.DialogResult.OK Then
            If IO.Path.GetExtension(d.FileName).ToLower = ".bin" Then
                ' SaveBin returning False triggers the offer to save as XML instead.
                If Not plugin.SaveBin(d.FileName) Then
                    If MessageBox.Show("Плагин не поддерживает binary фомарт пресетов." & vbCrLf & "Сохранить как XML?", "BelviNia", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                        ' Drops the last three characters of the name and appends xml, so
                        ' preset.bin becomes preset.xml.
                        Dim s As String = d.FileName.Substring(0, d.FileName.Length - 3) & "xml"
                        plugin.SaveXml(s)
                    End If
                End If
            ElseIf IO.Path.GetExtension(d.FileName).ToLower = ".xml" Then
                plugin.SaveXml(d.FileName)
            End If
            Panel1.Refresh()

        End If
    End Sub
End Class
End Namespace
