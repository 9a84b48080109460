' Stand-in for a native VST effect: the plug-in that the stand-in host (VstHost.vb) opens for any
' file. It passes audio through with its parameters applied (gain, pan, polarity), has a few
' programs, saves and restores its parameters as a chunk, and draws a small editor of bars.

Imports Jacobi.Vst.Core
Imports Jacobi.Vst.Core.Host

Namespace Jacobi.Vst.Interop.Host

    ''' <summary>
    ''' Works as an in-process audio effect behind the plug-in command interface. ProcessReplacing
    ''' multiplies each sample by twice the Gain value, negated when Polarity is 0.5 or more. On
    ''' channels 0 and 1 it also scales by min(1, 2·(1−pan)) and min(1, 2·pan), so pan 0.25 keeps
    ''' channel 0 at full gain and halves channel 1. Every path shares the one values array:
    ''' SetParameter clamps to 0..1 and repaints the editor, SetProgram copies a preset row,
    ''' SetChunk feeds stored floats back through SetParameter, and the nested editor maps a click's
    ''' x past 90 pixels onto a value. EditorClose, also run by Close, removes and disposes the
    ''' editor that EditorOpen created.
    ''' </summary>
    Friend Class PassThroughPlugin
        Implements IVstPluginCommandStub

        Private Shared ReadOnly ParamNames As String() = {"Gain", "Pan", "Polarity"}
        ' Gain 0.5 is unity (gain = 2 * value), pan 0.5 is centre, polarity >= 0.5 inverts.
        Private Shared ReadOnly ProgramNames As String() = {"Unity", "Quiet", "Loud", "Left", "Right", "Inverted"}
        Private Shared ReadOnly ProgramValues As Single()() = {
            New Single() {0.5F, 0.5F, 0F}, New Single() {0.25F, 0.5F, 0F}, New Single() {0.75F, 0.5F, 0F},
            New Single() {0.5F, 0F, 0F}, New Single() {0.5F, 1.0F, 0F}, New Single() {0.5F, 0.5F, 1.0F}}
        Private Const ChunkMagic As Integer = &H58465450 ' "PTFX"

        Private ReadOnly path As String
        Private ReadOnly host As IVstHostCommandStub
        Private ReadOnly values As Single() = CType(ProgramValues(0).Clone(), Single())
        Private editor As EditorControl
        Private editorOpened As Boolean

        Friend Sub New(pluginPath As String, hostCmdStub As IVstHostCommandStub)
            path = pluginPath
            host = hostCmdStub
        End Sub

        Friend ReadOnly Property ParameterCount As Integer
            Get
                Return ParamNames.Length
            End Get
        End Property

        Friend ReadOnly Property ProgramCount As Integer
            Get
                Return ProgramNames.Length
            End Get
        End Property

        Public Sub ProcessReplacing(inputs() As VstAudioBuffer, outputs() As VstAudioBuffer) Implements IVstPluginCommandsBase.ProcessReplacing
            Dim gain As Single = 2.0F * values(0)
            If values(2) >= 0.5F Then gain = -gain
            Dim pan As Single = values(1)
            For c = 0 To Math.Min(inputs.Length, outputs.Length) - 1
                Dim g As Single = gain
                If c = 0 Then g *= Math.Min(1.0F, 2.0F * (1.0F - pan))
                If c = 1 Then g *= Math.Min(1.0F, 2.0F * pan)
                Dim src = inputs(c), dst = outputs(c)
                For i = 0 To Math.Min(src.SampleCount, dst.SampleCount) - 1
                    dst(i) = src(i) * g
                Next
            Next
        End Sub

        Public Function GetParameter(index As Integer) As Single Implements IVstPluginCommandsBase.GetParameter
            Return values(index)
        End Function

        Public Sub SetParameter(index As Integer, value As Single) Implements IVstPluginCommandsBase.SetParameter
            values(index) = Math.Max(0.0F, Math.Min(1.0F, value))
            If editor IsNot Nothing Then editor.Invalidate()
        End Sub

        Public Function GetParameterName(index As Integer) As String Implements IVstPluginCommands10.GetParameterName
            Return ParamNames(index)
        End Function

        Public Sub SetProgram(programNumber As Integer) Implements IVstPluginCommands10.SetProgram
            If programNumber < 0 OrElse programNumber >= ProgramNames.Length Then Return
            ProgramValues(programNumber).CopyTo(values, 0)
            If editor IsNot Nothing Then editor.Invalidate()
        End Sub

        Public Function GetProgramNameIndexed(index As Integer) As String Implements IVstPluginCommands20.GetProgramNameIndexed
            Return ProgramNames(index)
        End Function

        Public Function GetEffectName() As String Implements IVstPluginCommands20.GetEffectName
            Return IO.Path.GetFileNameWithoutExtension(path)
        End Function

        ''' <summary>The chunk is the magic, the count and the parameter values.</summary>
        Public Function GetChunk(isPreset As Boolean) As Byte() Implements IVstPluginCommands10.GetChunk
            Using ms As New IO.MemoryStream, bw As New IO.BinaryWriter(ms)
                bw.Write(ChunkMagic)
                bw.Write(values.Length)
                For Each v In values
                    bw.Write(v)
                Next
                bw.Flush()
                Return ms.ToArray()
            End Using
        End Function

        ''' <summary>Returns 1 when the chunk was read, 0 when it is not one of this plug-in's.</summary>
        Public Function SetChunk(data() As Byte, isPreset As Boolean) As Integer Implements IVstPluginCommands10.SetChunk
            If data Is Nothing OrElse data.Length < 8 OrElse BitConverter.ToInt32(data, 0) <> ChunkMagic Then Return 0
            Dim n = BitConverter.ToInt32(data, 4)
            If n < 0 OrElse data.Length < 8 + 4 * n Then Return 0
            For i = 0 To Math.Min(n, values.Length) - 1
                SetParameter(i, BitConverter.ToSingle(data, 8 + 4 * i))
            Next
            Return 1
        End Function

        Public Function EditorGetRect(ByRef rect As Rectangle) As Boolean Implements IVstPluginCommands10.EditorGetRect
            rect = New Rectangle(0, 0, EditorControl.EditorWidth, EditorControl.RowHeight * values.Length + 8)
            Return True
        End Function

        ''' <summary>
        ''' Puts the editor into the host's window. When opened again into a window of another size,
        ''' the plug-in asks the host for its own size.
        ''' </summary>
        Public Function EditorOpen(hWnd As IntPtr) As Boolean Implements IVstPluginCommands10.EditorOpen
            Dim parent = Control.FromHandle(hWnd)
            If parent Is Nothing Then Return False
            Dim r As Rectangle
            EditorGetRect(r)
            editor = New EditorControl(Me) With {.Bounds = r}
            parent.Controls.Add(editor)
            If editorOpened AndAlso parent.ClientSize <> r.Size AndAlso host IsNot Nothing Then host.SizeWindow(r.Width, r.Height)
            editorOpened = True
            Return True
        End Function

        Public Sub EditorClose() Implements IVstPluginCommands10.EditorClose
            If editor Is Nothing Then Return
            editor.Parent?.Controls.Remove(editor)
            editor.Dispose()
            editor = Nothing
        End Sub

        Public Function SetSpeakerArrangement(saInput As VstSpeakerArrangement, saOutput As VstSpeakerArrangement) As Boolean Implements IVstPluginCommands20.SetSpeakerArrangement
            Return True
        End Function

        ' A pass-through effect keeps no state between blocks, so opening, resuming and the
        ' sample rate and block size change nothing in how it processes.
        Public Sub Open() Implements IVstPluginCommands10.Open
        End Sub

        Public Sub Close() Implements IVstPluginCommands10.Close
            EditorClose()
        End Sub

        Public Sub SetSampleRate(sampleRate As Single) Implements IVstPluginCommands10.SetSampleRate
        End Sub

        Public Sub SetBlockSize(blockSize As Integer) Implements IVstPluginCommands10.SetBlockSize
        End Sub

        Public Sub MainsChanged(onoff As Boolean) Implements IVstPluginCommands10.MainsChanged
        End Sub

        Public Function StartProcess() As Integer Implements IVstPluginCommands23.StartProcess
            Return 0
        End Function

        Public Function StopProcess() As Integer Implements IVstPluginCommands23.StopProcess
            Return 0
        End Function

        Public Function BeginSetProgram() As Boolean Implements IVstPluginCommands21.BeginSetProgram
            Return True
        End Function

        Public Function EndSetProgram() As Boolean Implements IVstPluginCommands21.EndSetProgram
            Return True
        End Function

        ''' <summary>One bar per parameter; a click or drag on a bar sets that parameter.</summary>
        Private Class EditorControl
            Inherits Control
            Friend Const EditorWidth As Integer = 320
            Friend Const RowHeight As Integer = 24
            Private ReadOnly plug As PassThroughPlugin

            Sub New(p As PassThroughPlugin)
                plug = p
                DoubleBuffered = True
                BackColor = Color.FromArgb(40, 40, 48)
            End Sub

            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                MyBase.OnPaint(e)
                For i = 0 To plug.values.Length - 1
                    Dim y = 4 + i * RowHeight
                    e.Graphics.FillRectangle(Brushes.SteelBlue, 90, y + 4, CInt((Width - 100) * plug.values(i)), RowHeight - 8)
                    e.Graphics.DrawRectangle(Pens.Gray, 90, y + 4, Width - 100, RowHeight - 8)
                    e.Graphics.DrawString(ParamNames(i) & " " & plug.values(i).ToString("0.00"), Font, Brushes.White, 4, y + 5)
                Next
            End Sub

            Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
                MyBase.OnMouseDown(e)
                SetFromMouse(e)
            End Sub

            Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
                MyBase.OnMouseMove(e)
                If e.Button = MouseButtons.Left Then SetFromMouse(e)
            End Sub

            Private Sub SetFromMouse(e As MouseEventArgs)
                Dim i = (e.Y - 4) \ RowHeight
                If i < 0 OrElse i >= plug.values.Length Then Return
                plug.SetParameter(i, CSng((e.X - 90) / Math.Max(1, Width - 100)))
            End Sub
        End Class

    End Class

End Namespace
