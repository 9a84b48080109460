' Scales 16-bit samples in place by Gain and clamps them to the Short range. The caller's own
' buffer is then forwarded, so the caller sees the change. A Gain left at 0 produces silence.
Namespace belvinia
  Class kbAudioGain : Inherits kbAudioModule
    Public Gain As Single
    
    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
      Dim smp As Single
      For i As Integer = offset To offset + count - 1 Step 2
        smp = BitConverter.ToInt16(buffer, i)
        smp *= Gain
        If smp > 32767.0 Then smp = 32767.0 Else If smp < -32768 Then smp = -32768
        BitConverter.GetBytes(CShort(smp)).CopyTo(buffer, i)
      Next
      MyBase.Write(buffer, offset, count)
    End Sub
  End Class
End Namespace
