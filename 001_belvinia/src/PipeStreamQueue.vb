' A write-only Stream that queues each Write and lets a background thread write the queued blocks
' to the wrapped stream in order. Length is the number of bytes queued but not yet written. Write
' blocks while that backlog is over 128 MiB, and the thread wakes it after each block. Close
' signals the thread, waits for it to drain the queue, and the thread closes the wrapped stream.
Imports System.IO, System.Threading, System.Windows.Forms


Namespace belvinia
Public Class PipeStreamQueue : Inherits Stream
    ''' <summary>
    ''' Stores the caller's array itself, not a copy. The caller must leave the bytes unchanged
    ''' until the background thread has written them.
    ''' </summary>
    Private Class queuedwrite
        Public Sub New(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
            Me.buffer = buffer
            Me.offset = offset
            Me.count = count
        End Sub
        Public buffer() As Byte
        Public offset As Integer
        Public count As Integer
    End Class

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
            Return l
        End Get
    End Property
    Private _Position As Long
    Public Overrides Property Position() As Long
        Get
            Return _Position
        End Get
        Set(ByVal value As Long)
            _Position = value
        End Set
    End Property

    Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
    End Function

    Public Overrides Function Seek(ByVal offset As Long, ByVal origin As System.IO.SeekOrigin) As Long
    End Function

    Public Overrides Sub SetLength(ByVal value As Long)
        Exit Sub
    End Sub

    ''' <summary>
    ''' 128 * 1024 * 1024 = 134,217,728 bytes of backlog before Write blocks.
    ''' </summary>
    Dim maxlen As Integer = 128 * 1024 * 1024
    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
        ' r is set after each block is written, so the loop rechecks the backlog as it shrinks.
        While l > maxlen
            r.WaitOne()
        End While
        SyncLock sync
            l += count
            q.Enqueue(New queuedwrite(buffer, offset, count))
        End SyncLock
        ' Wakes the writer thread. Because AutoResetEvent keeps one signal, several Writes made
        ' before the thread runs still wake it.
        w.Set()
    End Sub
    Dim q As New Queue(Of queuedwrite)
    Dim l As Long
    Dim sync As New Object
    ''' <summary>
    ''' w tells the thread there is data or that Close was called; r tells blocked writers that
    ''' space was freed.
    ''' </summary>
    Dim w As New AutoResetEvent(False)
    Dim r As New AutoResetEvent(False)
    Dim os As Stream
    Sub New(ByVal os As Stream)
        Me.os = os
        ot = New Thread(AddressOf pt)
        ' As a background thread it does not keep the process alive on its own.
        ot.IsBackground = True
        ot.Start()
    End Sub
    Private closed As Boolean
    
    Private ot As Thread
    Private Sub pt()
        While Not closed
            w.WaitOne()
            ' The inner loop drains everything queued before the closed flag is checked again, so
            ' data queued before Close is written.
            Do While q.Count > 0
                Dim item As queuedwrite
                SyncLock sync
                    item = q.Dequeue
                End SyncLock
                ' Written outside the lock, so Write can keep enqueueing while a slow write is in
                ' progress.
                os.Write(item.buffer, item.offset, item.count)
                SyncLock sync
                    l -= item.count
                End SyncLock
                item = Nothing
                r.Set()
            Loop
        End While
        ' os is closed by the writer thread. Close waits for this.
        os.Close()
    End Sub


    Public Overrides Sub Close()
        ' The flag is set before the signal, so when the thread wakes and finishes draining it
        ' sees closed and leaves its loop.
        closed = True
        w.Set()
        ot.Join()
        MyBase.Close()
    End Sub
End Class
End Namespace
