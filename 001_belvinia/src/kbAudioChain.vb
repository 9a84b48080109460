Imports System.Threading
''#####################################################################################################################################
''#####################################################################################################################################
''''##########################  PIPE   ########################################################
Namespace belvinia
''' <summary>
''' Speech path: SoxV -&gt; Mixer -&gt; vol -&gt; WO. Music path: player -&gt; soxMix stdin, soxMix
''' stdout -&gt; Mixer.MixStream.
''' </summary>
Class kbAudioChain
    Inherits kbAudioModule

    Private _len As Long
    Public Paused As Boolean = False

    ''##############  CHAIN  ###############
    Private SoxV As PipeStream
    Private soxMix As Process
    Private VST As kbAudioVST
    Friend vol As kbAudioReadOutput
    Friend WO As kbWaveOut.WaveOutStream
    Friend Mixer As kbAudioMixer
    Private player As kbSoxAudioSourceCrossfade
    Private _EnableSox As Boolean
    Private _EnableMix As Boolean
    Private _WOdev As Integer

    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
        While Paused
            Thread.Sleep(10)
        End While

        ' Enters at the first enabled stage. SoxV writes into Mixer, so speech FX output still
        ' passes through the mixer.
        If EnableSox Then
            SoxV.Write(buffer, offset, count)
        ElseIf EnableMix Then
            Mixer.Write(buffer, offset, count)
        Else
            vol.Write(buffer, offset, count)
        End If
    End Sub

    Sub New(ByVal InputFormat As kbTextToSpeech.kbTTSFMT,
            ByVal SpeechFX As Boolean, ByVal SpeechFXstring As String,
            ByVal Mixer As Boolean, ByVal MixerFXstring As String,
            ByVal WOdev As Integer)

        ''###############  input format from TTS Generator
        Me.InputFormat = InputFormat
        ' These must be set before MixFormat is read below, since it depends on EnableSox and
        ' SoxFX.
        _EnableSox = SpeechFX
        _EnableMix = Mixer
        _SoxFX = SpeechFXstring
        _MixFX = MixerFXstring

        ''####################### Output ###################
        ''winmm Backend
        _WOdev = WOdev
        WO = New kbWaveOut.WaveOutStream(WOdev, MixFormat)
        vol = New kbAudioReadOutput
        vol.OutStream = WO

        ''##################### Mixer  ##############################
        ''has to be before SoX chainer event constructor
        Me.Mixer = New kbAudioMixer
        Me.Mixer.OutStream = vol

        ''##################### SoX  ##################################
        ''Speech FX per message not linked to Mixer
        SoxV = New PipeStream(kbs.Settings.SoxExe,
                              "-q --buffer 2048 --ignore-length -s -b " & InputFormat.Bt & " -r " & CStr(InputFormat.Hz) & " -c " & CStr(InputFormat.Ch) & " -t raw - -t raw - " & SoxFX,
                              Me.Mixer, False, 8192, 2)
        SoxV.ByPass = Not SpeechFX

        ''mixer DJ playlist for later, first lets get the FX pipe going
        player = New kbSoxAudioSourceCrossfade
        player.FMT = MixFormat
        player.PlayList.PlayListString = kbs.Settings.SoxDJPLayList
        player.FadeTime = kbs.Settings.SoxDJCrossFade
        player.PlayList.Shuffle = kbs.Settings.SoxDJShuffle
        player.FX = ""

        ''###################### Ducking Mixing  ############################
        ''calling a null mixed FX pipe to start with gain settings
        Me.Mixer.InputFormat = MixFormat
        Me.Mixer.MixGain = kbs.Settings.SoxDJgain
        Me.Mixer.FadeIn = kbs.Settings.SoxDJFadeIN
        ' Fixed 10, so the outro fade covers 10 times ABPS bytes.
        Me.Mixer.FadeOUT = 10

        ' Starts with the MixFX passed to the constructor. The assignment below restarts the
        ' process only if the setting differs.
        StartSoxMixFX()

        ''has to be after starting these global fx or it will override
        MixFX = kbs.Settings.SoxDJFX

        ' Here Mixer is the Boolean parameter. Me.Mixer is the mixer object.
        If Mixer Then
            ''streaming out to sox then 
            ''to go back to ducking mixer's input
            ''let FX start giving it work
            Me.Mixer.MixStream = soxMix.StandardOutput.BaseStream
        End If


    End Sub

    Private fxpumpthread As Thread
    Private Sub StartSoxMixFX()
        soxMix = New Process
        With soxMix.StartInfo
            .FileName = kbs.Settings.SoxExe
            ''may have to manage buffer/latency issues later
            .Arguments = "-q --multi-threaded --buffer 65536 --input-buffer 262144 --ignore-length -s -b " & MixFormat.Bt & " -r " & CStr(MixFormat.Hz) & " -c " & CStr(MixFormat.Ch) & " -t raw - -t raw - " & MixFX
            .UseShellExecute = False
            .RedirectStandardInput = True
            .RedirectStandardOutput = True
            .CreateNoWindow = True
        End With
        soxMix.Start()
        ' Priority can only be set once the process is running.
        soxMix.PriorityClass = ProcessPriorityClass.AboveNormal

        ''input chanin XEON tests netter that in a thread
        Me.fxpumpthread = New Thread(AddressOf fxpump)
        fxpumpthread.Priority = ThreadPriority.AboveNormal
        ' Background, so a blocked pump does not keep the application alive.
        fxpumpthread.IsBackground = True
        fxpumpthread.Start()

    End Sub
    Private Sub fxpump()
        ' Blocks until the playlist ends or the pipe closes, which is why it runs on its own
        ' thread.
        player.CopyTo(soxMix.StandardInput.BaseStream, 16384) ''may need to adjust lower for more responiveness
    End Sub

    Private _SoxFX As String
    Property SoxFX As String
        Get
            Return _SoxFX
        End Get
        Set(ByVal value As String)
            ' An unchanged value skips the process update and the device reopen.
            If _SoxFX = value Then Return
            _SoxFX = value
            Dim rewo As kbWaveOut.WaveOutStream
            If SoxV IsNot Nothing Then SoxV.UpdateProc("-q --buffer 2048 --ignore-length -s -b " & InputFormat.Bt & " -r " & CStr(InputFormat.Hz) & " -c " & CStr(InputFormat.Ch) & " -t raw - -t raw - " & SoxFX)
            ' New FX may change rate or channels. The output is reopened on the configured device, and vol is
            ' repointed before the old device closes.
            If Not WO.ActiveFormat.IsEqualTo(MixFormat) Then
                rewo = New kbWaveOut.WaveOutStream(_WOdev, MixFormat)
                vol.OutStream = rewo
                WO.Close()
                WO.Dispose()
                WO = rewo
                ' The music source is restarted in the new format so it matches the speech.
                player.FMT = MixFormat
                player.Replay()
            End If
        End Set
    End Property

    ''must be kept around for later incase SoX pipe with Mixer is used
    Private _MixFX As String
    Property MixFX As String
        Get
            Return _MixFX
        End Get
        Set(ByVal value As String)
            If _MixFX = value Then Return
            _MixFX = value
            If soxMix IsNot Nothing Then
                ' Closing stdin lets the old SoX reach end of input. A new process replaces it
                ' and the old one is then ended and released.
                Dim oldMix As Process = soxMix
                fxpumpthread.Abort()
                soxMix.StandardInput.Close() ''kill FX pipe
                StartSoxMixFX() ''Start another
                Mixer.MixStream = soxMix.StandardOutput.BaseStream ''mixer will do the rest automatically
                If Not oldMix.HasExited Then oldMix.Kill()
                oldMix.WaitForExit()
                oldMix.Dispose()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Inputs close first, then the pump and SoX, and the output device last.
    ''' </summary>
    Public Overrides Sub Close()
        If SoxV IsNot Nothing Then SoxV.Close()
        If player IsNot Nothing Then player.Close()
        If fxpumpthread IsNot Nothing AndAlso fxpumpthread.IsAlive Then fxpumpthread.Abort()
        Try
            If soxMix IsNot Nothing AndAlso Not soxMix.HasExited Then soxMix.Kill()
        Catch ex As Exception
        End Try
        If VST IsNot Nothing Then VST.Close()
        If WO IsNot Nothing Then WO.Close()
        MyBase.Close()
    End Sub

    Property EnableMix() As Boolean
        Get
            Return _EnableMix
        End Get
        Set(ByVal value As Boolean)
            _EnableMix = value
            ' Relies on soxMix, which the constructor always starts.
            If value Then
                ''turning it on
                Me.Mixer.MixStream = soxMix.StandardOutput.BaseStream
            Else
                Me.Mixer.MixStream = Nothing
            End If
        End Set
    End Property

    Property EnableSox() As Boolean
        Get
            Return _EnableSox
        End Get
        Set(ByVal value As Boolean)
            _EnableSox = value
            If SoxV IsNot Nothing Then SoxV.ByPass = Not value
            Dim rewo As kbWaveOut.WaveOutStream
            ' Toggling SoX changes MixFormat, so the device is reopened on the configured device if the format
            ' differs.
            If Not WO.ActiveFormat.IsEqualTo(MixFormat) Then
                rewo = New kbWaveOut.WaveOutStream(_WOdev, MixFormat)
                vol.OutStream = rewo
                WO.Close()
                WO.Dispose()
                WO = rewo
            End If
        End Set
    End Property

    Property Volume As Single
        Get
            Return vol.Gain
        End Get
        Set(ByVal value As Single)
            ' Applied in vol, after mixing and before WO.
            vol.Gain = value
        End Set
    End Property

    Private ReadOnly Property MixFormat() As kbTextToSpeech.kbTTSFMT
        Get
            If EnableSox Then
                Dim tmpFMT As New kbTextToSpeech.kbTTSFMT(InputFormat.Hz, InputFormat.Bt, InputFormat.Ch)
                ' Digits after "rate ", optionally after one flag. "rate -v 44100" gives 44100.
                ' Only the first match counts.
                Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(SoxFX, "(?<=rate\ (-[A-z]\ )?)\d+", Text.RegularExpressions.RegexOptions.IgnoreCase)
                If m.Success Then tmpFMT.Hz = CInt(m.Value)
                ' Only one digit after "channels ". "channels 1" gives 1.
                m = Text.RegularExpressions.Regex.Match(SoxFX, "(?<=channels\ )\d", Text.RegularExpressions.RegexOptions.IgnoreCase)
                If m.Success Then tmpFMT.Ch = CInt(m.Value)

                Return tmpFMT
            End If
            ' Without speech FX, output keeps the TTS input format.
            Return InputFormat
        End Get
    End Property
End Class
End Namespace
