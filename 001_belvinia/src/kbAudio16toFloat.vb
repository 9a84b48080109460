' Converts interleaved 16-bit PCM into 32-bit float samples scaled by 1/32767 and passes them on.
' OutputFormat reports the input format with 32 bits.
Namespace belvinia
  Class KbAudio16toFloat : Inherits kbAudioModule

    Friend Overrides Property OutputFormat As kbTextToSpeech.kbTTSFMT
      Get
        If InputFormat Is Nothing Then Return Nothing
        Dim res = InputFormat.Clone
        res.Bt = 32
        Return res
      End Get
      Set(value As kbTextToSpeech.kbTTSFMT)
      End Set
    End Property

    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
      ' Each 2-byte sample becomes 4 bytes, so the output is twice count. For example, 32767
      ' becomes 1.0 and -32768 becomes about -1.00003.
      Dim res(count * 2 - 1) As Byte
      Dim outptr As Integer = 0, val As Single
      For i As Integer = 0 To count - 1 Step 2
        val = BitConverter.ToInt16(buffer, offset + i)
        val = val / 32767.0!
        BitConverter.GetBytes(val).CopyTo(res, outptr)
        outptr += 4
      Next

      MyBase.Write(res, 0, count * 2)
    End Sub

  End Class
End Namespace
