' Converts 32-bit float samples to 16-bit PCM. It clamps each value to [-1, 1] and scales by
' 32767. The output is half the input size.
Namespace belvinia

  Class KbAudioFloatto16 : Inherits kbAudioModule

    Friend Overrides Property OutputFormat As kbTextToSpeech.kbTTSFMT
      Get
        If InputFormat Is Nothing Then Return Nothing
        Dim res = InputFormat.Clone
        res.Bt = 16
        Return res
      End Get
      Set(value As kbTextToSpeech.kbTTSFMT)
      End Set
    End Property

    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
      ' Every 4 input bytes give 2 output bytes, so 8 bytes in produce a 4-byte array.
      Dim res(count / 2.0 - 1) As Byte
      Dim outptr As Integer = 0, val As Single, tmp As Short
      For i As Integer = 0 To count - 1 Step 4
        val = BitConverter.ToSingle(buffer, offset + i)
        If val > 1.0! Then val = 1.0! Else If val < -1.0! Then val = -1.0!
        ' The conversion to Short rounds to even. For example, 0.5 gives 16383.5, which becomes
        ' 16384.
        tmp = (val * 32767.0!)
        BitConverter.GetBytes(tmp).CopyTo(res, outptr)
        outptr += 2
      Next
      MyBase.Write(res, 0, count / 2.0)
    End Sub
  End Class
End Namespace
