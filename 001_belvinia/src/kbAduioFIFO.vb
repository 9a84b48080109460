' Implements a fixed-size ring buffer for one writer and one reader. Both MemoryStreams wrap the
' same array, and each keeps its own position. The delta field counts unread bytes and is changed
' with Interlocked. Read sleeps until count bytes are available, and Write sleeps until the bytes
' fit.
Imports System.IO

Namespace belvinia
  Class kbAduioFIFO : Inherits kbAudioModule
    'Stupid circular memory buffer
    Private BufferSize As Integer

    Dim ws As MemoryStream, rs As MemoryStream, buff() As Byte, delta As Integer


    Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
      Do While Threading.Thread.VolatileRead(delta) < count
        Threading.Thread.Sleep(1)
      Loop
      ' At the end of the array the read wraps. With BufferSize 8, position 6 and count 4, two
      ' bytes come from the end and two from index 0.
      Dim rest As Integer = rs.Length - rs.Position
      If rest >= count Then
        rs.Read(buffer, offset, count)
      Else
        rs.Read(buffer, offset, rest)
        rs.Seek(0, SeekOrigin.Begin)
        rs.Read(buffer, offset + rest, count - rest)
      End If
      Threading.Interlocked.Add(delta, -count)
      Return MyBase.Read(buffer, offset, count)
    End Function

    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
      ' The writer waits while delta + count >= BufferSize, so at most BufferSize - 1 bytes are
      ' ever unread.
      Do While Threading.Thread.VolatileRead(delta) + count >= BufferSize
        Threading.Thread.Sleep(1)
      Loop
      Dim rest As Integer = ws.Length - ws.Position
      If rest >= count Then
        ws.Write(buffer, offset, count)
      Else
        ws.Write(buffer, offset, rest)
        ws.Seek(0, SeekOrigin.Begin)
        ws.Write(buffer, offset + rest, count - rest)
      End If
      Threading.Interlocked.Add(delta, count)
    End Sub

    Public Sub New(Optional ByVal BufferSize As Integer = 1024 * 256)
      Me.BufferSize = BufferSize
      ReDim buff(BufferSize - 1)
      ws = New MemoryStream(buff)
      rs = New MemoryStream(buff)
    End Sub
  End Class
End Namespace
