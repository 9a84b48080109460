' Decodes an audio file by running SoX as a child process that writes WAV to standard output,
' optionally with extra effects, in the given format. The constructor starts SoX at a priority
' taken from settings, then consumes the WAV header through the data chunk size, so reads begin at
' the first sample. Each Read fills the caller's buffer from the pipe, passes fade gains to the
' internal buffer for samples inside the fade ranges, and advances Position by samples.
Imports belvinia.kbTextToSpeech

Namespace belvinia
Friend Class kbSoxAudioSource
    Inherits kbAudioModule

    Public Shared SupportedExt() As String = {".wav", ".mp3", ".flac", ".ogg"}

    Public Overrides ReadOnly Property CanRead As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property CanWrite As Boolean
        Get
            Return False
        End Get
    End Property

    Friend Overrides Property OutputFormat As kbTTSFMT
        Get
            Return FMT
        End Get
        Set(value As kbTTSFMT)
        End Set
    End Property

    Public Overrides Sub Close()
        ' Kills a SoX process that is still running rather than leaving it behind. One that exits
        ' between HasExited and Kill makes Kill throw; it has ended, which is all Close asks.
        Try
            If Not sox Is Nothing Then If Not sox.HasExited Then sox.Kill()
        If Not sox Is Nothing Then
            sox.Dispose()
            sox = Nothing
        End If
        Catch ex As Exception
        End Try
        MyBase.Close()
    End Sub

    Public FMT As kbTTSFMT
    Public sox As Process
    Private buf As kbAudioBuffer
    Private SoxPriorityClass As ProcessPriorityClass = ProcessPriorityClass.Normal

    Private _pos As Long
    Private _len As Long
    Private _alen As Single
    Public fipos, fopos As Long

    ''' <summary>
    ''' Loops until count bytes are read or the stream ends. With no process, it reports count bytes
    ''' and stretches _len to match the advancing position.
    ''' </summary>
    Private Function Read1(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
        If sox Is Nothing Then
            _pos += count
            _len = _pos
            Return count
        End If
        Dim l = sox.StandardOutput.BaseStream.Read(buffer, 0 + offset, count - 0)
        Dim s As Integer = l
        Do Until s >= count Or l = 0
            l = sox.StandardOutput.BaseStream.Read(buffer, s + offset, count - s)
            s += l
        Loop
        buf.PutBytes(buffer, offset, s)

        ' Gains are computed only when this block overlaps a fade range.
        If _pos < (fipos) Or _pos + s > fopos Then
            For u As Integer = 0 To buf.SampleCount - 1
                For c As Integer = 0 To FMT.Ch - 1
                    If _pos + u < fipos Then
                        ' For example, with fipos 44100, the sample at position 11025 gets
                        ' (0.25)^0.8 ≈ 0.33.
                        buf.ApplyGain(c, u, ((_pos + u) / fipos) ^ 0.8)
                    Else
                        If _pos + u > fopos Then
                            ' The gain falls from 1 at fopos toward 0 at _len, along the same
                            ' 0.8-power curve.
                            buf.ApplyGain(c, u, ((_len - _pos - u) / (_len - fopos)) ^ 0.8)
                        End If
                    End If
                Next
            Next
        End If


        _pos += buf.SampleCount

        Return s
    End Function
    Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
        Return Read1(buffer, offset, count)
    End Function
    Public Overrides Property Position As Long
        Get
            Return _pos
        End Get
        Set(value As Long)
        End Set
    End Property

    Sub New()

    End Sub

    Public Sub New(ByVal filename As String, ByVal f As kbTTSFMT, Optional ByVal fx As String = "")
        ' 0 maps to Idle, 1 to BelowNormal, 3 to AboveNormal and 4 to High. Any other value,
        ' including 2, gives Normal.
        Select Case SettingsContainer.Settings.Performance.PrioritySox
            Case 0
                SoxPriorityClass = ProcessPriorityClass.Idle
            Case 1
                SoxPriorityClass = ProcessPriorityClass.BelowNormal
            Case 3
                SoxPriorityClass = ProcessPriorityClass.AboveNormal
            Case 4
                SoxPriorityClass = ProcessPriorityClass.High
            Case Else
                SoxPriorityClass = ProcessPriorityClass.Normal
        End Select
        buf = New kbAudioBuffer(f)
        FMT = f
        sox = New Process()
        ' Guarantees a leading space so the effects are appended after the "-" output target.
        If fx.Length > 0 AndAlso Not fx.StartsWith(" ") Then fx = " " & fx
        With sox.StartInfo
            .FileName = kbAudioSoX.SoxEXE
            .UseShellExecute = False
            .RedirectStandardOutput = True
            ' "-t wav ... -" makes SoX write a WAV stream to standard output, which Read1 and
            ' ReadWavHeader consume.
            .Arguments = "-q --buffer 2048 --input-buffer 8388608 " & Chr(34) & filename & Chr(34) & " -t wav " & kbAudioSoX.FormatArguments(FMT) & " -" & fx
            .CreateNoWindow = True
            .RedirectStandardInput = False
            .RedirectStandardError = False
        End With

        sox.Start()
        ' Set only after Start, because the process must exist for its priority to be changed.
        sox.PriorityClass = SoxPriorityClass
        ReadWavHeader()
    End Sub

    Public ReadOnly Property AudioPos As Single
        Get
            Return _pos / FMT.Hz
        End Get
    End Property

    Public ReadOnly Property AudioLen As Single
        Get
            Return _alen
        End Get
    End Property

    Private _fadein As Single = 0
    Private _fadeout As Single = 0
    Public Property FadeIN As Single
        Get
            Return _fadein
        End Get
        Set(ByVal value As Single)
            ' Converts seconds to a sample position; for example, 0.5 s at 44100 Hz gives 22050.
            fipos = FMT.Hz * value
            _fadein = value
        End Set
    End Property

    Public Property FadeOUT As Single
        Get
            Return _fadeout
        End Get
        Set(ByVal value As Single)
            ' Depends on _len, so it is recomputed once ReadWavHeader knows the length.
            fopos = _len - FMT.Hz * value
            _fadeout = value
        End Set
    End Property

    Private Sub ReadWavHeader()
        Dim tmp() As Byte = {0, 0, 0, 0}
        Dim datab As Long
        ' Slides a four-byte window one byte at a time until it spells "data", then reads the next
        ' four bytes as the data size. If the stream ends first, the size stays 0.
        Do
            tmp(0) = tmp(1)
            tmp(1) = tmp(2)
            tmp(2) = tmp(3)
            If sox.StandardOutput.BaseStream.Read(tmp, 3, 1) = 0 Then Exit Do
            If tmp(0) = Asc("d") And tmp(1) = Asc("a") And tmp(2) = Asc("t") And tmp(3) = Asc("a") Then
                Dim h(0 To 3) As Byte
                sox.StandardOutput.BaseStream.Read(h, 0, 4)
                datab = BitConverter.ToInt32(h, 0)
                Exit Do
            End If
        Loop
        _alen = datab / FMT.ABPS
        ' A sample frame count. For example, with SampleLen 2 and two channels, 176400 bytes gives
        ' 88200/2 = 44100 frames.
        _len = datab / (FMT.SampleLen * FMT.Ch)
        ' Reapplies the fades so that the positions use the real length.
        FadeIN = _fadein
        FadeOUT = _fadeout
    End Sub
End Class
End Namespace
