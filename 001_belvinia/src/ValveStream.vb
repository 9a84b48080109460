Imports System.IO
Imports System.Threading

Namespace belvinia
''WaveoutAudio needs an output, this class just says
''hi i'm the fastest thing ever, give me everything
''no caching, no nothing; but I'll happily listen to
''a semaphore when you need to stop me
Class ValveStream
    Inherits kbAudioModule

    Friend BoostThread As Boolean = False
    Public Paused As Boolean = False
    Public NullOut As Boolean = False

    Public Sub New()
      
    End Sub

    Public Sub New(ByRef OutputStream As Stream)
        OutStream = OutputStream
    End Sub

    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
        ' With no OutStream, writes are dropped before the pause check, so Paused cannot block
        ' here.
        If outstream Is Nothing Then Return

        While NullOut
            Return
        End While

        ' Blocks the caller, polling every 10 ms, until Paused is cleared.
        While Paused
            Threading.Thread.Sleep(10)
        End While

        ' The raised priority stays on that thread after this call.
        If BoostThread AndAlso Not Thread.CurrentThread.Priority = ThreadPriority.Highest Then
            Thread.CurrentThread.Priority = ThreadPriority.Highest
        End If

        OutStream.Write(buffer, offset, count)
    End Sub
End Class
End Namespace
