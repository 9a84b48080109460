' Mixes voice audio with a background music stream and runs both through VST plugin chains before
' the base module receives the result. Write takes one of three paths. If mix16bit is set, it
' mixes 16-bit integers in place. If there is no music, no plugin and no gain below 1, it only
' converts between 16-bit and float. Otherwise Process decodes voice into ProcessBuffer, runs
' VoicePlugins, adds music from GetMixBuff (which runs MusicPlugins), runs MasterPlugins and
' encodes the result. SamplePos counts music frames read and drives the fade-in. PlayIntro and
' PlayOutro write settings-configured files and a faded music tail around the speech.
Imports System.IO
Imports Jacobi.Vst.Core
Imports Jacobi.Vst.Interop.Host
Namespace belvinia
    Friend Class kbAudioVSTmixer
        Inherits kbAudioModule


        ''' <summary>
        ''' Music source; while Nothing, nothing is mixed and the integer and pass-through paths can
        ''' skip work.
        ''' </summary>
        Public Mixstream As kbSoxAudioSourceCrossfade
        ''' <summary>
        ''' Linear multipliers: MixGain scales the music, VoiceGain the voice, OutGain the final
        ''' sum. With no music, VoiceGain and OutGain of 1 or more let Write and
        ''' Process16/Process162 skip gain work.
        ''' </summary>
        Public MixGain As Single = 1.0F
        Public OutGain As Single = 1.0F
        Public VoiceGain As Single = 1.0F


        Friend MixStreamS As Stream
        ''' <summary>
        ''' Music frames consumed since the last reset; compared with FadeIn to ramp the music up.
        ''' </summary>
        Dim SamplePos As Long = 0
        ''' <summary>
        ''' Fade lengths in frames, set in the constructor as sample rate times the configured
        ''' seconds, e.g. 22050 Hz and 2 s give 44100.
        ''' </summary>
        Dim FadeIn As Long = 0
        Dim FadeOut
        ''' <summary>
        ''' Selects the integer paths in Write and PlayOutro instead of the float VST path.
        ''' </summary>
        Public mix16bit As Boolean = False
        ''' <summary>
        ''' Voice chain runs before mixing, music chain inside GetMixBuff, master chain after
        ''' mixing.
        ''' </summary>
        Friend VoicePlugins As VSTChain
        Friend MusicPlugins As VSTChain
        Friend MasterPlugins As VSTChain

        ''' <summary>
        ''' Storage for OutputFormat; the constructor replaces this initial base value through the
        ''' overriding property.
        ''' </summary>
        Dim _Outfmt As kbTextToSpeech.kbTTSFMT = MyBase.OutputFormat
        ''' <summary>
        ''' Decodes the configured intro file in OutputFormat and copies it straight to OutStream,
        ''' bypassing Write, so no mixing or plugin touches it. Nothing is played when the setting
        ''' is empty or the file is missing.
        ''' </summary>
        Public Sub PlayIntro()
            If Not String.IsNullOrEmpty(SettingsContainer.Settings.Audio.SoX.Mixer.Intro) AndAlso
              System.IO.File.Exists(SettingsContainer.Settings.Audio.SoX.Mixer.Intro) Then
                Dim kbs As New kbSoxAudioSource(SettingsContainer.Settings.Audio.SoX.Mixer.Intro, Me.OutputFormat, "")
                kbs.CopyTo(Me.OutStream)
                kbs.Close()
            End If
        End Sub

        Public Sub PlayOutro()

            If mix16bit Then
                playOutro16()
            ElseIf SettingsContainer.Settings.Audio.SoX.Mixer.FadeOUT > 0 AndAlso Mixstream IsNot Nothing Then
                ' fnc is the fade length in music frames. The tail is produced in chunks no longer
                ' than an existing MixBuffer, so GetMixBuff can keep reusing it.
                Dim fnc As Long = Mixstream.FMT.Hz * SettingsContainer.Settings.Audio.SoX.Mixer.FadeOUT
                Dim s As New BinaryWriter(OutStream)
                ' The chunk size comes from MixBuffer when an earlier GetMixBuff call allocated
                ' it, otherwise the whole fade is read as one chunk.
                Dim scount As Integer = If(MixBuffer Is Nothing, fnc, MixBuffer(0).SampleCount)
                Dim pos As Integer = 0
                Dim l As Integer = fnc
                Dim r As Integer
                Do
                    r = Math.Min(l, scount)
                    GetMixBuff(r)
                    Dim f As Single
                    Dim gain As Single
                    For i = 0 To r - 1
                        ' Linear ramp over the whole fade, continuing across chunks: with fnc = 4
                        ' the gains are 1, 2/3, 1/3 and 0, so the last frame is silent.
                        gain = 1 - (pos / (fnc - 1))
                        pos += 1
                        ' MixBuffer already carries GetMixBuff's fade-in gain and the music
                        ' plugins' output. Samples go to OutStream directly, not through Write.
                        f = MixBuffer(0)(i) * gain * MixGain
                        If OutputFormat.Bt = 16 Then
                            s.Write(to16bit(f))
                        Else
                            s.Write(f)
                        End If

                        If OutputFormat.Ch = 2 Then
                            f = MixBuffer(1)(i) * gain * MixGain
                            If OutputFormat.Bt = 16 Then
                                s.Write(to16bit(f))
                            Else
                                s.Write(f)
                            End If
                        End If
                    Next
                    l -= r
                Loop While l > 0
            End If

            ' The outro follows on both paths, after any faded tail.
            If Not String.IsNullOrEmpty(SettingsContainer.Settings.Audio.SoX.Mixer.Outro) AndAlso
                System.IO.File.Exists(SettingsContainer.Settings.Audio.SoX.Mixer.Outro) Then
                Dim kbs As New kbSoxAudioSource(SettingsContainer.Settings.Audio.SoX.Mixer.Outro, Me.OutputFormat, "")
                kbs.CopyTo(Me.OutStream)
                kbs.Close()
            End If
        End Sub


        Public Sub New(ByVal FMT As kbTextToSpeech.kbTTSFMT, Optional ByVal FloatOut As Boolean = False)
            MyBase.New()
            ' Clones leave the caller's format object untouched when the output bit depth is
            ' changed below.
            Me.InputFormat = FMT.Clone
            Me.OutputFormat = FMT.Clone
            ' Fade lengths are fixed from the settings at construction time.
            FadeIn = FMT.Hz * SettingsContainer.Settings.Audio.SoX.Mixer.FadeIN
            FadeOut = FMT.Hz * SettingsContainer.Settings.Audio.SoX.Mixer.FadeOUT
            ' Decides whether the music plugins receive the voice buffers as extra side-chain
            ' inputs in GetMixBuff.
            UseSideChain = SettingsContainer.Settings.Audio.VST.VSTsidechain
            If FloatOut Then
                Me.OutputFormat.Bt = 32
            Else
                Me.OutputFormat.Bt = 16
            End If
            ' All three chains use InputFormat, which matches the float buffers that Process
            ' allocates.
            VoicePlugins = New VSTChain(InputFormat)
            MusicPlugins = New VSTChain(InputFormat)
            MasterPlugins = New VSTChain(InputFormat)
        End Sub


        ''' <summary>
        ''' Integer fade-out for the mix16bit path. It reads FadeOut frames of music as one block,
        ''' scales each sample by MixGain and a linear gain, and writes through MyBase.Write.
        ''' </summary>
        Private Sub playOutro16()
            If SettingsContainer.Settings.Audio.SoX.Mixer.FadeOUT > 0 AndAlso Mixstream IsNot Nothing Then
                Dim BL As Integer = FadeOut * Mixstream.FMT.SampleLen * Mixstream.FMT.Ch
                Dim buffer(BL - 1) As Byte
                Mixstream.Read(buffer, 0, BL)
                Dim s16 As Short
                Dim gain As Single = 1.0F
                Dim c = 0
                Dim pos As Integer = 0
                For Sp = 0 To BL - 1 Step Mixstream.FMT.SampleLen
                    ' pos advances once per frame, after Ch samples, so all channels of a frame
                    ' share one gain. With FadeOut = 3 the gains are 1, 2/3 and 1/3.
                    gain = 1 - pos / FadeOut
                    ' Clamps to -32767..32767 before narrowing, so loud samples saturate instead
                    ' of wrapping.
                    s16 = Math.Max(-32767.0F, Math.Min(CSng(Short.MaxValue), BitConverter.ToInt16(buffer, Sp) * MixGain * gain))
                    BitConverter.GetBytes(s16).CopyTo(buffer, Sp)
                    c += 1
                    If c >= Mixstream.FMT.Ch Then
                        pos += 1
                        c = 0
                    End If
                Next
                MyBase.Write(buffer, 0, BL)
                ' Resets the music position so a later mix starts with a fresh fade-in.
                SamplePos = 0
            End If
        End Sub


        ''' <summary>
        ''' Same integer mix as Process162, but samples are addressed through SampleConverter by
        ''' index 0 to count / SampleLen - 1, and offset is not used.
        ''' </summary>
        Friend Sub Process16(Buffer() As Byte, offset As Integer, count As Integer)

            Dim MixFade As Single = 1.0F
            ' Integer, so voice plus music can exceed the Short range before clamping, e.g. 30000
            ' + 10000 = 40000 becomes 32767.
            Dim s16 As Integer
            Dim mixfound As Boolean
            Dim ch As Integer = 1
            Dim mixConv As New SampleConverter

            ' Reads as many music bytes as voice bytes, so both streams must be 16-bit with the
            ' same layout. With no music and no gain below 1, the buffer is left as it is.
            If Mixstream IsNot Nothing Then
                Dim mixbBuffer(count - 1) As Byte
                Mixstream.Read(mixbBuffer, 0, count)
                mixConv.binary = mixbBuffer
                mixfound = True
            ElseIf OutGain >= 1.0F And VoiceGain >= 1.0F Then
                Exit Sub
            End If


            Dim voiConv As New SampleConverter
            voiConv.binary = Buffer

            Dim l As Integer = count / InputFormat.SampleLen
            For i = 0 To l - 1
                s16 = voiConv.s16(i)
                s16 = s16 * VoiceGain

                If mixfound Then
                    ' Music ramps in linearly over the first FadeIn frames. With FadeIn = 0 the
                    ' test never holds, so no division by zero occurs.
                    If SamplePos < FadeIn Then
                        MixFade = SamplePos / FadeIn
                    Else
                        MixFade = 1.0F
                    End If
                    s16 += mixConv.s16(i) * MixGain * MixFade
                    ' ch starts at 1, so the first frame step comes after a single sample and
                    ' later ones after every Ch samples.
                    ch += 1
                    If ch >= Mixstream.FMT.Ch Then
                        SamplePos += 1
                        ch = 0
                    End If

                End If
                s16 = s16 * OutGain
                If s16 > Short.MaxValue Then
                    s16 = Short.MaxValue
                ElseIf s16 < -32767 Then
                    s16 = -32767
                End If
                voiConv.s16(i) = CShort(s16)
            Next
        End Sub

        ''' <summary>
        ''' Integer mix for mix16bit: rewrites Buffer in place between offset and offset + count,
        ''' and Write then forwards that same range.
        ''' </summary>
        Friend Sub Process162(Buffer() As Byte, offset As Integer, count As Integer)

            Dim MixFade As Single = 1.0F
            Dim s16 As Integer
            Dim mixbBuffer(count - 1) As Byte
            Dim mixfound As Boolean
            Dim ch As Integer = 1
            If Mixstream IsNot Nothing Then
                Mixstream.Read(mixbBuffer, 0, count)
                mixfound = True
            ElseIf OutGain >= 1.0F And VoiceGain >= 1.0F Then
                Exit Sub
            End If

            ' Voice bytes are read at i + offset but music bytes at i, because mixbBuffer holds
            ' only this block.
            For i = 0 To count - 1 Step InputFormat.SampleLen
                s16 = BitConverter.ToInt16(Buffer, i + offset)
                s16 = s16 * VoiceGain

                If mixfound Then
                    If SamplePos < FadeIn Then
                        MixFade = SamplePos / FadeIn
                    Else
                        MixFade = 1.0F
                    End If
                    s16 += BitConverter.ToInt16(mixbBuffer, i) * MixGain * MixFade
                    ch += 1
                    If ch >= Mixstream.FMT.Ch Then
                        SamplePos += 1
                        ch = 0
                    End If

                End If
                s16 = s16 * OutGain
                If s16 > Short.MaxValue Then
                    s16 = Short.MaxValue
                ElseIf s16 < -32767 Then
                    s16 = -32767
                End If
                BitConverter.GetBytes(CShort(s16)).CopyTo(Buffer, i + offset)
            Next
        End Sub

        ''' <summary>
        ''' Reads l music frames and decodes them into the float MixBuffer with the fade-in gain. It
        ''' advances SamplePos by one per frame and runs MusicPlugins over the result in place.
        ''' </summary>
        Private Sub GetMixBuff(l As Long)
            Dim bc As Long = Mixstream.FMT.SampleLen * l * Mixstream.FMT.Ch
            Dim mixVBuffer(bc - 1) As Byte
            Mixstream.Read(mixVBuffer, 0, bc)
            Dim ms As New MemoryStream(mixVBuffer)
            Dim mixB As New BinaryReader(ms)

            ' The float buffers persist between calls. They are rebuilt only when missing or when
            ' the channel or sample count changes, and the old manager is disposed first.
            If MixBuffer Is Nothing OrElse Not MixBuffer.Length = Mixstream.FMT.Ch OrElse MixBuffer(0).SampleCount <> l Then
                If mMixBuffer IsNot Nothing Then
                    mMixBuffer.Dispose()
                End If
                mMixBuffer = New VstAudioBufferManager(InputFormat.Ch, l)
                MixBuffer = mMixBuffer.ToArray
            End If
            Dim f As Single
            Dim cout As Integer = InputFormat.SampleLen * InputFormat.Ch
            Dim vgain As Single = 1.0F
            ' vgain starts at 1 on each call and changes only while SamplePos is below FadeIn,
            ' e.g. FadeIn = 100 gives 0.5 at frame 50.
            For i As Integer = 0 To l - 1
                If SamplePos < FadeIn Then vgain = SamplePos / FadeIn
                If Mixstream.FMT.Bt = 16 Then
                    f = mixB.ReadInt16 / 32767.0F * vgain
                Else
                    f = mixB.ReadSingle * vgain
                End If
                MixBuffer(0)(i) = f
                ' A mono music stream fills only channel 0.
                If Mixstream.FMT.Ch = 2 Then
                    If Mixstream.FMT.Bt = 16 Then
                        f = mixB.ReadInt16 / 32767.0F * vgain
                    Else
                        f = mixB.ReadSingle * vgain
                    End If
                    MixBuffer(1)(i) = f
                End If
                SamplePos += 1
            Next

            For Each p In MusicPlugins
                p.Plugin.PluginCommandStub.SetBlockSize(l)
                ' For side-chaining, MixBuffer is cut to OutputFormat.Ch channels and joined with
                ' the voice ProcessBuffer channels, so the plugin receives music and voice inputs
                ' together.
                If UseSideChain Then
                    Array.Resize(MixBuffer, OutputFormat.Ch)
                    MixBuffer = MixBuffer.Union(ProcessBuffer).ToArray
                End If
                p.Plugin.PluginCommandStub.ProcessReplacing(MixBuffer, MixBuffer)
            Next
            ' Drops the joined voice channels again, so callers see only the music channels.
            If UseSideChain Then Array.Resize(MixBuffer, OutputFormat.Ch)
        End Sub

        Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
            If mix16bit Then
                Process162(buffer, offset, count)
                MyBase.Write(buffer, offset, count)
            ElseIf Mixstream Is Nothing AndAlso VoicePlugins.Count = 0 AndAlso
                MusicPlugins.Count = 0 AndAlso MasterPlugins.Count = 0 AndAlso OutGain >= 1.0F AndAlso VoiceGain >= 1.0F Then

                ' Float to 16-bit halves the byte count: 8 input bytes become two shorts in a
                ' 4-byte array.
                If OutputFormat.Bt = 16 And InputFormat.Bt = 32 Then
                    Dim bOut((count / 2) - 1) As Byte
                    Dim EbOut As Integer = 0
                    Dim bp As Integer = offset
                    Dim f As Single
                    Dim s16 As Short
                    For EbOut = 0 To bOut.Length - 1 Step 2
                        f = BitConverter.ToSingle(buffer, bp)
                        bp += 4
                        s16 = to16bit(f)
                        BitConverter.GetBytes(s16).CopyTo(bOut, EbOut)
                    Next
                    MyBase.Write(bOut, 0, bOut.Length)
                ElseIf OutputFormat.Bt = 32 And InputFormat.Bt = 16 Then
                    Dim bOut((count * 2) - 1) As Byte
                    Dim EbOut As Integer = 0
                    Dim bp As Integer = offset
                    Dim f As Single
                    Dim s16 As Short
                    For EbOut = 0 To bOut.Length - 1 Step 4
                        s16 = BitConverter.ToInt16(buffer, bp)
                        bp += 2
                        f = s16 / 32767.0F
                        BitConverter.GetBytes(f).CopyTo(bOut, EbOut)
                    Next
                    MyBase.Write(bOut, 0, bOut.Length)
                Else
                    MyBase.Write(buffer, offset, count)
                End If
            Else
                ' The returned array's length follows OutputFormat, not count.
                Dim b = Process(buffer, offset, count)
                MyBase.Write(b, 0, b.Length)

            End If
        End Sub


        ''' <summary>
        ''' Loaded plugins join only the voice chain. They are built with InputFormat and show their
        ''' editor at once.
        ''' </summary>
        Public Sub LoadPlugin(FileName As String)
            Dim p As New VstPlugin(FileName, InputFormat, Nothing, True)
            VoicePlugins.Add(p)
            p.ShowUI()
        End Sub


        Friend Overrides Property OutputFormat As kbTextToSpeech.kbTTSFMT

            Get
                Return _Outfmt
            End Get
            Set(value As kbTextToSpeech.kbTTSFMT)
                _Outfmt = value
            End Set
        End Property


        ''' <summary>
        ''' Closes every plugin in all three chains and disposes the buffer managers behind the
        ''' float arrays before closing the base module.
        ''' </summary>
        Public Overrides Sub Close()
            For Each p In VoicePlugins
                p.Close()
            Next
            For Each p In MusicPlugins
                p.Close()
            Next
            For Each p In MasterPlugins
                p.Close()
            Next
            If mPropcessBuffer IsNot Nothing Then mPropcessBuffer.Dispose()
            If mMixBuffer IsNot Nothing Then mMixBuffer.Dispose()
            If mSideBuffer IsNot Nothing Then mSideBuffer.Dispose()
            MyBase.Close()
        End Sub
        ''' <summary>
        ''' Clamps to -1..1 and scales by 32767. The Short conversion rounds, e.g. 0.5 gives
        ''' 16383.5, which becomes 16384.
        ''' </summary>
        Private Function to16bit(ByVal s As Single) As Short
            If s > 1.0F Then
                s = 1.0F
            ElseIf s < -1.0F Then
                s = -1.0F
            End If
            to16bit = s * 32767
        End Function

        ''' <summary>
        ''' ProcessBuffer holds voice frames during Process and is also read by GetMixBuff for
        ''' side-chaining. The m-prefixed managers own the memory behind the arrays and are disposed
        ''' in Close.
        ''' </summary>
        Dim ProcessBuffer() As VstAudioBuffer
        Dim MixBuffer() As VstAudioBuffer
        Dim mPropcessBuffer As VstAudioBufferManager
        Dim mMixBuffer As VstAudioBufferManager
        Dim mSideBuffer As VstAudioBufferManager
        Dim UseSideChain As Boolean = False
        ''' <summary>
        ''' Float path: decodes voice into ProcessBuffer, runs VoicePlugins, mixes in music, runs
        ''' MasterPlugins, and encodes with OutGain into a new array sized for OutputFormat.
        ''' </summary>
        Private Function Process(Buffer() As Byte, offset As Integer, count As Integer) As Byte()

            Dim sCount As Integer = count / InputFormat.SampleLen / InputFormat.Ch
            Dim proch = InputFormat.Ch
            If ProcessBuffer Is Nothing OrElse ProcessBuffer.Length <> InputFormat.Ch OrElse
                ProcessBuffer(0).SampleCount <> sCount Then
                If mPropcessBuffer IsNot Nothing Then
                    mPropcessBuffer.Dispose()
                End If
                mPropcessBuffer = New VstAudioBufferManager(InputFormat.Ch, sCount)
                ProcessBuffer = mPropcessBuffer.ToArray
            End If

            Dim Bpos As Integer
            Dim ds As Integer = 0
            Dim offS As Integer = InputFormat.SampleLen * InputFormat.Ch
            Dim conv As New SampleConverter
            conv.binary = Buffer
            Dim lc As Integer = count / InputFormat.SampleLen
            ds = 0
            ' Bpos counts samples, not bytes, from offset / SampleLen. For stereo it is bumped
            ' inside the loop to read the right channel, so each pass takes a whole frame.
            For Bpos = offset / InputFormat.SampleLen To offset / InputFormat.SampleLen + lc - 1
                If InputFormat.Bt = 16 Then
                    ' 16-bit input is divided by 32768 here, while the other decoders use 32767.
                    ProcessBuffer(0)(ds) = conv.s16(Bpos) / 32768
                Else
                    ProcessBuffer(0)(ds) = conv.sFloat(Bpos)
                End If
                If InputFormat.Ch = 2 Then
                    Bpos += 1
                    If InputFormat.Bt = 16 Then
                        ProcessBuffer(1)(ds) = conv.s16(Bpos) / 32768
                    Else
                        ProcessBuffer(1)(ds) = conv.sFloat(Bpos)
                    End If
                End If
                ds += 1
            Next
            Dim i As Integer = 0

            For Each p In VoicePlugins
                p.Plugin.PluginCommandStub.SetBlockSize(sCount)
                p.Plugin.PluginCommandStub.ProcessReplacing(ProcessBuffer, ProcessBuffer)
            Next

            ' Music is mixed only when the crossfade source has a non-empty play list. Otherwise
            ' VoiceGain is applied alone, and skipped when it is 1 or more.
            If Mixstream IsNot Nothing AndAlso Mixstream.PlayList IsNot Nothing AndAlso Mixstream.PlayList.Count > 0 Then
                GetMixBuff(sCount)
                For imix = 0 To InputFormat.Ch - 1
                    For ism = 0 To sCount - 1
                        ' Voice and music are summed with their own gains; nothing is clamped
                        ' until to16bit on 16-bit output.
                        ProcessBuffer(imix)(ism) = ProcessBuffer(imix)(ism) * VoiceGain + MixBuffer(imix)(ism) * MixGain
                    Next
                Next
            Else
                If VoiceGain < 1.0F Then
                    For imix = 0 To InputFormat.Ch - 1
                        For ism = 0 To sCount - 1
                            ProcessBuffer(imix)(ism) = ProcessBuffer(imix)(ism) * VoiceGain
                        Next
                    Next

                End If
            End If
            For Each p In MasterPlugins
                p.Plugin.PluginCommandStub.SetBlockSize(sCount)
                p.Plugin.PluginCommandStub.ProcessReplacing(ProcessBuffer, ProcessBuffer)
            Next

            i = 0
            ' Output holds sCount frames in OutputFormat, so a 16-bit input block rendered as
            ' float comes out twice as long.
            Dim bOut(sCount * OutputFormat.SampleLen * OutputFormat.Ch - 1) As Byte
            offS = OutputFormat.SampleLen
            Dim ms = New MemoryStream(bOut)
            Dim bw = New BinaryWriter(ms)
            Dim f As Single
            ' OutGain is applied last; only 16-bit output is clamped, so float samples can exceed
            ' ±1.
            For ds = 0 To sCount - 1
                f = ProcessBuffer(0)(ds) * OutGain
                If OutputFormat.Bt = 16 Then
                    bw.Write(to16bit(f))
                Else
                    bw.Write(f)
                End If
                If OutputFormat.Ch = 2 Then
                    f = ProcessBuffer(1)(ds) * OutGain
                    If OutputFormat.Bt = 16 Then
                        bw.Write(to16bit(f))
                    Else
                        bw.Write(f)
                    End If
                End If
            Next
            bw.Close()
            ms.Close()
            ms.Dispose()
            Process = bOut
        End Function

    End Class

End Namespace
