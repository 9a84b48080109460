' Stands in for the SpCustomStream and SpAudioFormat COM classes of the speech library interop
' (SpeechLib), which Mono lacks. Compiled into 001 beside its SpeechLib/*.vb interfaces; SpVoice
' (stubs/SpeechLib/SpVoice.vb) writes its audio to BaseStream in the format of Format.Type.
Imports System.Runtime.InteropServices.ComTypes

Namespace SpeechLib

    Public Class SpAudioFormat
        Public Property Type As SpeechAudioFormatType = SpeechAudioFormatType.SAFT22kHz16BitMono
    End Class

    Public Class SpCustomStream
        Implements ISpeechBaseStream

        Public Property Format As SpAudioFormat = New SpAudioFormat() Implements ISpeechBaseStream.Format
        ''' <summary>Takes the raw PCM through Write. Without one the voice plays on the audio device.</summary>
        Public Property BaseStream As IStream
    End Class
End Namespace
