' Runs written PCM audio through a chain of VST plugins before passing it on to the base module.
' Each Write decodes interleaved 16-bit integer or 32-bit float bytes into per-channel float
' buffers, sends them through every loaded plugin in list order, and encodes the result in
' OutputFormat for MyBase.Write. LoadPlugin opens plugins with InputFormat. Close shuts them all
' down before closing the base module.
Imports System.Runtime.InteropServices
Imports Jacobi.Vst.Core
Imports Jacobi.Vst.Interop.Host

Namespace belvinia

    Friend Class kbAudioVST
        Inherits kbAudioModule
        ''' <summary>
        ''' Plugins in processing order; Process feeds them first to last, and each one's output
        ''' becomes the next one's input.
        ''' </summary>
        Friend pl As New List(Of VstPlugin)


        ''' <summary>
        ''' The processed block can differ in byte length from count when output and input sample
        ''' widths differ, so the base write uses the returned array's own length.
        ''' </summary>
        Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
            Dim b = Process(buffer, offset, count)
            MyBase.Write(b, 0, b.Length)
        End Sub


        ''' <summary>
        ''' The plugin is built with InputFormat, so the format should be set before loading. It
        ''' goes to the end of the chain and its editor window opens at once.
        ''' </summary>
        Public Sub LoadPlugin(FileName As String)
            Dim p As New VstPlugin(FileName, InputFormat, Nothing, True)
            pl.Add(p)
            p.ShowUI()
        End Sub
        ''' <summary>
        ''' Output format kept apart from the base class; it starts from the base value at
        ''' construction, and the property below reads and writes only this field.
        ''' </summary>
        Dim _Outfmt As kbTextToSpeech.kbTTSFMT = MyBase.OutputFormat
        Friend Overrides Property OutputFormat As kbTextToSpeech.kbTTSFMT
            Get
                Return _Outfmt
            End Get
            Set(value As kbTextToSpeech.kbTTSFMT)
                _Outfmt = value
            End Set
        End Property

        ''' <summary>
        ''' Raised for the duration of each Process call.
        ''' </summary>
        Dim _processing As Boolean = False
        Public Overrides Sub Close()
            For Each p In pl
                p.Close()
            Next
            MyBase.Close()
        End Sub

        Private Function Process(ByRef Buffer() As Byte, offset As Integer, count As Integer) As Byte()
            _processing = True

            ' Frames in the block: VB's / divides as floating point and the assignment rounds,
            ' e.g. 4096 bytes of 16-bit stereo give 4096 / 2 / 2 = 1024.
            Dim sCount As Integer = count / InputFormat.SampleLen / InputFormat.Ch
            Dim vin As New VstAudioBufferManager(InputFormat.Ch, sCount)
            Dim ds As Integer = 0

            Dim sS As Single
            Dim Ss16 As Short
            Dim Bpos As Integer = offset
            ' Steps one whole frame at a time, Ch * Bt / 8 bytes. For 16-bit stereo that is 4
            ' bytes, with the right channel 2 bytes after the left; for float it is 4 bytes after.
            For Bpos = offset To offset + count - 1 Step InputFormat.Ch * InputFormat.Bt / 8
                If InputFormat.Bt = 16 Then
                    Ss16 = BitConverter.ToInt16(Buffer, Bpos)
                    ' Scales 16-bit integers into roughly -1..1 floats, the range the plugins
                    ' process.
                    vin(0)(ds) = Ss16 / 32767.0F
                Else
                    sS = BitConverter.ToSingle(Buffer, Bpos)
                    vin(0)(ds) = sS
                End If
                If InputFormat.Ch = 2 Then
                    If InputFormat.Bt = 16 Then
                        Ss16 = BitConverter.ToInt16(Buffer, Bpos + 2)
                        vin(1)(ds) = Ss16 / 32767.0F
                    Else
                        sS = BitConverter.ToSingle(Buffer, Bpos + 4)
                        vin(1)(ds) = sS
                    End If
                End If
                ds += 1
            Next
            Dim vin1 = vin.ToArray
            Dim vout As New VstAudioBufferManager(InputFormat.Ch, sCount)
            Dim vout1 = vout.ToArray
            ' After the first plugin vin1 points at the output buffers, so every later plugin
            ' processes in place on the same arrays.
            For Each p In pl
                p.Plugin.PluginCommandStub.SetBlockSize(sCount)
                p.Plugin.PluginCommandStub.ProcessReplacing(vin1, vout1)
                vin1 = vout1
            Next
            ' With an empty chain the decoded input is encoded unchanged.
            If pl.Count = 0 Then vout1 = vin1
            Dim i As Integer = 0
            Dim bOut(vout1(0).SampleCount * OutputFormat.SampleLen * OutputFormat.Ch - 1) As Byte
            For sp = 0 To vout1(0).SampleCount - 1
                sS = vout1(0)(sp)
                ' 16-bit output clamps to -1..1 and maps NaN to 0 before scaling; NaN fails both
                ' comparisons, so it reaches the last branch. Float output is copied without
                ' clamping.
                If OutputFormat.Bt = 16 Then
                    If sS > 1.0F Then
                        sS = 1.0F
                    ElseIf sS < -1.0F Then
                        sS = -1.0F
                    ElseIf Single.IsNaN(sS) Then
                        sS = 0
                    End If
                    Dim s As Short = sS * Short.MaxValue
                    BitConverter.GetBytes(s).CopyTo(bOut, i)
                    i += 2
                Else
                    BitConverter.GetBytes(sS).CopyTo(bOut, i)
                    i += 4
                End If
                If OutputFormat.Ch = 2 Then
                    sS = vout1(1)(sp)
                    If OutputFormat.Bt = 16 Then
                        If sS > 1.0F Then
                            sS = 1.0F
                        ElseIf sS < -1.0F Then
                            sS = -1.0F
                        ElseIf Single.IsNaN(sS) Then
                            sS = 0
                        End If

                        Dim s As Short = sS * Short.MaxValue
                        BitConverter.GetBytes(s).CopyTo(bOut, i)
                        i += 2
                    Else
                        BitConverter.GetBytes(sS).CopyTo(bOut, i)
                        i += 4
                    End If
                End If
            Next

            Process = bOut
            _processing = False
        End Function

    End Class

End Namespace
