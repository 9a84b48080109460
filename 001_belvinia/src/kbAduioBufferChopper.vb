Namespace belvinia
  Class kbAduioBufferChopper : Inherits kbAudioModule 'Class that resplits given buffers by some lenght. Mainly for upsampling polyphase filters
    Public MaxBufLen As Integer = 4096
    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
      Dim start As Integer = offset
      Dim c As Integer
      ' Forwards at most MaxBufLen bytes per call. For example, a count of 10000 gives writes of
      ' 4096, 4096 and 1808.
      For i As Integer = start To offset + count - 1 Step MaxBufLen
        c = Math.Min(MaxBufLen, count + offset - i)
        MyBase.Write(buffer, i, c)
      Next
    End Sub
  End Class

End Namespace
