Namespace belvinia
Public Class VolumeStream
    Inherits System.IO.Stream

    Private _lenght As Long

    Public Overrides ReadOnly Property CanRead() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property CanSeek() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property CanWrite() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub Flush()
    End Sub

    Public Overrides ReadOnly Property Length() As Long
        Get
            Return _lenght
        End Get
    End Property

    ''' <summary>
    ''' Position reports the same value as Length and ignores assignments.
    ''' </summary>
    Public Overrides Property Position() As Long
        Get
            Return _lenght
        End Get
        Set(ByVal value As Long)
        End Set
    End Property

    Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
        Return 0
    End Function

    Public Overrides Function Seek(ByVal offset As Long, ByVal origin As System.IO.SeekOrigin) As Long
        Return _lenght
    End Function

    Public Overrides Sub SetLength(ByVal value As Long)
    End Sub
    ''' <summary>
    ''' When True, each Write raises the calling thread to Highest priority, setting it only if it
    ''' is not already there.
    ''' </summary>
    Friend BoostThread As Boolean = False
    ''' <summary>
    ''' Another thread can set this to stall Write; the writer polls every 10 ms until it is
    ''' cleared, so output is held back rather than dropped.
    ''' </summary>
    Public Paused As Boolean = False
    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)

        While Paused = True
            Threading.Thread.Sleep(10)
        End While
        If BoostThread = True Then
            If Threading.Thread.CurrentThread.Priority <> Threading.ThreadPriority.Highest Then
                Threading.Thread.CurrentThread.Priority = Threading.ThreadPriority.Highest
            End If
        End If
        ' A gain of exactly 1 skips the loop and forwards the bytes untouched.
        If Gain <> 1 Then

            Dim i As Integer
            Dim myVol As Single
            ' Treats the data as 16-bit samples in machine byte order, two bytes per step, and
            ' rewrites the caller's buffer in place.
            For i = offset To offset + count - 1 Step 2
                Dim f As Short = BitConverter.ToInt16(buffer, i)
                ' Int rounds down, so -3 at gain 0.5 gives -2; 20000 at gain 2 gives 40000, which
                ' the check below clamps to 32767 so CShort cannot overflow.
                myVol = Int(f * Gain)
                If myVol > 32767 Then
                    myVol = 32767
                ElseIf myVol < -32768 Then
                    myVol = -32768
                End If
                f = CShort(myVol)
                BitConverter.GetBytes(f).CopyTo(buffer, i)
            Next
        End If

        ' OutStream must be set, through the second constructor or directly, before the first
        ' Write.
        OutStream.Write(buffer, offset, count)

    End Sub
    Public Sub New()
    End Sub
    Public Sub New(ByRef OutputStream As IO.Stream)
        OutStream = OutputStream
    End Sub
    Friend OutStream As System.IO.Stream
    Private _Gain As Single = 1

    Friend Property Gain() As Single
        Get
            Return _Gain
        End Get
        Set(ByVal value As Single)
            _Gain = value
        End Set
    End Property
End Class
End Namespace
