' Stands in for System.Speech.AudioFormat (absent from Mono): the PCM format asked of the synthesizer.
Namespace System.Speech.AudioFormat

    Public Enum AudioBitsPerSample
        Eight = 8
        Sixteen = 16
    End Enum

    Public Enum AudioChannel
        Mono = 1
        Stereo = 2
    End Enum

    ''' <summary>Raw PCM: 16 bits are signed, 8 bits unsigned, as in WAVE files.</summary>
    Public Class SpeechAudioFormatInfo
        Public ReadOnly Property SamplesPerSecond As Integer
        Public ReadOnly Property BitsPerSample As Integer
        Public ReadOnly Property ChannelCount As Integer

        Public Sub New(samplesPerSecond As Integer, bitsPerSample As AudioBitsPerSample, channel As AudioChannel)
            Me.SamplesPerSecond = samplesPerSecond
            Me.BitsPerSample = bitsPerSample
            Me.ChannelCount = channel
        End Sub
    End Class
End Namespace
