' Stand-in for kbWaveOut.WaveOutStream (the author's audio output device stream over winmm's
' waveOut). No sound is played here: the stream takes the PCM written to it at the pace of its
' format, so playback takes the time it would take. The format is 001's kbTTSFMT (Hz, Ch, Bt);
' it is typed Object and read late-bound, as stubs.dll cannot reference 001.

Imports System.Diagnostics
Imports System.Threading

Namespace kbWaveOut

    Public Class WaveOutStream
        Inherits IO.Stream

        ' How far writes may run ahead of the playing position, as a device's queued buffers allow.
        Private Const AheadMs As Double = 200
        Private ReadOnly clock As Stopwatch = Stopwatch.StartNew()
        Private playEndMs As Double
        Private ReadOnly bytesPerSecond As Double
        Private closed As Boolean

        ''' <summary>The format the device was opened with (001's kbTTSFMT).</summary>
        Public ReadOnly Property ActiveFormat As Object

        ''' <summary>There is one stand-in device: any device index opens it.</summary>
        Public Sub New(deviceIndex As Integer, format As Object)
            ActiveFormat = format
            bytesPerSecond = CDbl(format.Hz) * CDbl(format.Ch) * CDbl(format.Bt) / 8
            If bytesPerSecond <= 0 Then Throw New ArgumentException("The audio format has no data rate.", NameOf(format))
        End Sub

        ''' <summary>Queues the samples; blocks while more than AheadMs of audio is waiting to play.</summary>
        Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
            If closed Then Throw New ObjectDisposedException(NameOf(WaveOutStream))
            Dim now = clock.Elapsed.TotalMilliseconds
            ' The device ran dry: playing starts again from now.
            If playEndMs < now Then playEndMs = now
            playEndMs += count * 1000.0 / bytesPerSecond
            Dim wait = playEndMs - now - AheadMs
            If wait > 0 Then Thread.Sleep(CInt(Math.Ceiling(wait)))
        End Sub

        ''' <summary>Waits until everything written has played.</summary>
        Public Overrides Sub Flush()
            Dim wait = playEndMs - clock.Elapsed.TotalMilliseconds
            If wait > 0 AndAlso Not closed Then Thread.Sleep(CInt(Math.Ceiling(wait)))
        End Sub

        ''' <summary>Stops at once; what is still queued is dropped.</summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            closed = True
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides ReadOnly Property CanRead As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property CanSeek As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property CanWrite As Boolean
            Get
                Return Not closed
            End Get
        End Property

        Public Overrides ReadOnly Property Length As Long
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Overrides Property Position As Long
            Get
                Throw New NotSupportedException()
            End Get
            Set(value As Long)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
            Throw New NotSupportedException()
        End Function

        Public Overrides Function Seek(offset As Long, origin As IO.SeekOrigin) As Long
            Throw New NotSupportedException()
        End Function

        Public Overrides Sub SetLength(value As Long)
            Throw New NotSupportedException()
        End Sub
    End Class

End Namespace
