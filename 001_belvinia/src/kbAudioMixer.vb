' Mixes a second audio stream under the incoming 16-bit samples and frames playback with optional
' intro and outro files. Each Write plays the intro once if pending, reads as many bytes from
' MixStream as it was given, sums the two scaled samples with clipping, then passes the result to
' the base Write. PlayOutro, which Close also runs, fades out what is left of the mix, plays the
' outro file and re-arms the intro for the next Write.
Imports System.IO
Namespace belvinia
Class kbAudioMixer
    Inherits kbAudioModule


    Public Shared SupportedExt() As String = {".wav", ".mp3", "flac", "ogg"}

    Public Intro As String = ""
    Public Outro As String = ""
    Private _intro As Boolean = True
    Public MixStream As Stream
    ''' <summary>
    ''' Outro fade length in bytes is ABPS times FadeOUT, made even so it covers whole 16-bit
    ''' samples; a product of 8821 becomes 8820.
    ''' </summary>
    Private ReadOnly Property folen As Long
        Get
            folen = InputFormat.ABPS * FadeOUT
            If (folen Mod 2 <> 0) Then folen -= 1
            Return folen
        End Get
    End Property

    ''' <summary>
    ''' Fade-in window in bytes, built and made even the same way from FadeIn.
    ''' </summary>
    Private ReadOnly Property fipos As Long
        Get
            fipos = InputFormat.ABPS * FadeIn
            If (fipos Mod 2 <> 0) Then fipos -= 1
            Return fipos
        End Get
    End Property

    Public MixGain As Single = 1
    Public InputGain As Single = 1
    Public FadeIn As Single
    Public FadeOUT As Single

    Sub New()
        Intro = kbs.Settings.SoxDJIntro
        Outro = kbs.Settings.SoxDJOutro
    End Sub

    Public Overrides Sub Close()
        PlayOutro()
        If MixStream IsNot Nothing Then MixStream.Close()
        MyBase.Close()
    End Sub

    Public Sub PlayOutro()
        Dim bytes() As Byte
        If Not MixStream Is Nothing And folen > 0 Then

            Dim cnt As Integer = folen
            ReDim bytes(cnt - 1)

            MixStream.Read(bytes, 0, cnt)

            Dim iData As Integer
            Dim i As Integer
            For i = 0 To cnt - 1 Step 2

                iData = BitConverter.ToInt16(bytes, i)
                ' Gain falls linearly from MixGain at the first sample toward zero at the end;
                ' with cnt 1000, the sample at byte 500 gets half of MixGain.
                iData = iData * MixGain * (1 - (i / cnt))

                If iData > 32767 Then
                    iData = 32767
                ElseIf iData < -32768 Then
                    iData = -32768
                End If

                BitConverter.GetBytes(CShort(iData)).CopyTo(bytes, i)

            Next

            OutStream.Write(bytes, 0, cnt)

        End If

        If Not String.IsNullOrEmpty(Outro) AndAlso IO.File.Exists(Outro) Then
            ''using outro file
            Dim soundfile As New kbSoxAudioSource(Outro, InputFormat, "")
            soundfile.CopyTo(OutStream)
            soundfile.Close()
        End If

        ' Re-arms the intro so the next Write starts a new session with it.
        _intro = True
    End Sub

    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)

        If _intro Then
            If Not String.IsNullOrEmpty(Intro) AndAlso IO.File.Exists(Intro) Then
                ''using intro file
                Dim soundfile As New kbSoxAudioSource(Intro, InputFormat, "")
                soundfile.CopyTo(OutStream)
                soundfile.Close()
            End If
            _intro = False
        End If

        If Not MixStream Is Nothing Then

            Dim stuff(count - 1) As Byte
            MixStream.Read(stuff, 0, count)

            Dim pos As Long
            Dim iData As Integer
            Dim mData As Integer
            Dim i As Integer
            ' Mix bytes are indexed from zero while the input starts at offset, hence i - offset.
            For i = offset To count + offset - 1 Step 2
                pos = Length + i
                iData = BitConverter.ToInt16(buffer, i) * InputGain
                mData = BitConverter.ToInt16(stuff, i - offset) * MixGain
                ''if mix starts in the first fadeIN seconds raise gain slowly
                ''instead of a sharp cood
                If pos < fipos Then mData *= (pos / fipos) ^ 2
                iData += mData

                ''clipping
                If iData > 32767 Then
                    iData = 32767
                ElseIf iData < -32768 Then
                    iData = -32768
                End If

                BitConverter.GetBytes(CShort(iData)).CopyTo(buffer, i)
            Next
        End If

        MyBase.Write(buffer, offset, count)
    End Sub

End Class
End Namespace
