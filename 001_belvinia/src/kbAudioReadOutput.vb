' Final stage before the output device: it can drop writes, hold the caller while paused, raise
' the caller's thread priority, copy the raw audio to a side stream and scale 16-bit samples by
' Gain before the base Write.
Imports System.IO
Imports System.Threading

Namespace belvinia
Class kbAudioReadOutput
    Inherits kbAudioModule

    Friend RawStream As kbAudioModule
    Friend BoostThread As Boolean = False
    Public Paused As Boolean = False
    Public NullOut As Boolean = False

    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
        ' While acts as an If here: with NullOut set, each buffer is discarded and nothing reaches
        ' RawStream or the output.
        While NullOut
            Return
        End While

        While Paused
            Threading.Thread.Sleep(10)
        End While

        If BoostThread AndAlso Not Thread.CurrentThread.Priority = ThreadPriority.Highest Then
            Thread.CurrentThread.Priority = ThreadPriority.Highest
        End If

        ' RawStream gets the samples before Gain is applied.
        if not RawStream is nothing then
            ''streaming api/out to services
            RawStream.Write(buffer, offset, count)
        End if

        If Gain <> 1 Then
            Dim data As Single
            Dim bytedata As Short

            For i = offset To offset + count - 1 Step 2
                bytedata = BitConverter.ToInt16(buffer, i)

                ' Gain changes the caller's buffer in place; for example 20000 at Gain 2 gives
                ' 40000, which is clipped to 32767.
                data = Int(bytedata * Gain)

                ''clipping
                If data > 32767 Then
                    data = 32767
                ElseIf data < -32768 Then
                    data = -32768
                End If

                bytedata = data
                ''update inputs so we don't overwhelm input devices
                BitConverter.GetBytes(bytedata).CopyTo(buffer, i)
            Next
        End If

        MyBase.Write(buffer, offset, count)
    End Sub

    Public sub new()
      
    End sub

    Public sub new(ByRef OutputStream As Stream)
        OutStream = OutputStream
    End sub

    Private _Gain As Single = 1
    Friend Property Gain As Single
        Get
            Return _Gain
        End Get
        Set(ByVal value As Single)
            _Gain = value
        End Set
    End Property
End Class
End Namespace
