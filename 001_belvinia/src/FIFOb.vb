' Implements a fixed-size circular byte buffer exposed as a Stream, so one thread can Write bytes
' while another Reads them back in order. Write copies into the ring at wP and Read copies out at
' rP, each wrapping to index 0 at the end of b, while fCount tracks how many unread bytes lie
' between them. Two AutoResetEvents hand control between the sides: a reader waits on writeFlag
' until enough bytes arrive, and a writer waits on readFlag until enough space frees up. Close
' marks the stream finished and wakes a waiting reader so it can drain what remains.
Imports Jacobi.Vst.Core
Imports Jacobi.Vst.Core.Host

Namespace belvinia
Class FIFOb
    Inherits IO.Stream
    ''' <summary>
    ''' Only stored and returned as given; Read and Write neither use nor advance it.
    ''' </summary>
    Dim _Position As Long

    Public Overrides ReadOnly Property CanRead As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property CanSeek As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property CanWrite As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub Flush()
        ' Written bytes are already visible to the reader; there is nothing to push and nothing is dropped.
    End Sub

    Public Overrides ReadOnly Property Length() As Long
        Get

            ' Reports the unread bytes currently buffered, not a total stream size.
            Return fCount
        End Get
    End Property

    Public Overrides Property Position() As Long
        Get
            Return _Position
        End Get
        Set(ByVal value As Long)

            _Position = value
        End Set
    End Property

    Public Overrides Function Seek(ByVal offset As Long, ByVal origin As IO.SeekOrigin) As Long

        ' Seeking is unsupported, so no pointer moves and the result is 0.
        Return 0
    End Function

    Public Overrides Sub SetLength(ByVal value As Long)

    End Sub

    Dim b() As Byte
    ''' <summary>
    ''' Ring capacity in bytes; a single Read or Write may ask for at most this many, and larger
    ''' requests throw.
    ''' </summary>
    Dim BUFF_SIZE As Integer = 262144
    Dim wP, rP As Integer
    Dim fCount As Integer
    ''' <summary>
    ''' Starts signalled; Read sets it after freeing space to release a writer waiting for room.
    ''' </summary>
    Dim readFlag As New System.Threading.AutoResetEvent(True)
    ''' <summary>
    ''' Write sets it after adding bytes, and Close sets it too so a blocked reader can wake and see
    ''' isClosed.
    ''' </summary>
    Dim writeFlag As New System.Threading.AutoResetEvent(False)
    Dim isClosed As Boolean = False

    Public Sub New()
        ReDim b(BUFF_SIZE - 1)
    End Sub

    Public Sub New(ByVal BufferLength As Integer)
        BUFF_SIZE = BufferLength
        ReDim b(BUFF_SIZE - 1)
    End Sub

    Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer

        If count > BUFF_SIZE Then Throw New Exception("Недостаточная длина буфера для чтения")
        ' Blocks until the whole request is buffered, so while the stream is open a read is never
        ' short.
        Do While (Not isClosed) And fCount < count
            writeFlag.WaitOne()
        Loop

        If isClosed Then 'Если поток уже закрыт, и количество данных в потоке меньше, чем необходимо для считывания
            If count > fCount Then count = fCount 'Уменьшаем значение count до количества оставшихся данных в буфере потока
        End If
        If count <= 0 Then Return 0

        SyncLock b
            ' rP sitting exactly at the end means the next byte is at index 0. Example with
            ' BUFF_SIZE 8, rP 6, count 4: the middle branch copies b(6..7) and then b(0..1),
            ' leaving rP at 2.
            If BUFF_SIZE = rP Then
                System.Array.Copy(b, 0, buffer, offset, count)
                rP = count
            ElseIf (count > BUFF_SIZE - rP) Then
                Dim part = BUFF_SIZE - rP
                Array.Copy(b, rP, buffer, offset, part)
                Array.Copy(b, 0, buffer, offset + part, count - part)
                rP = count - part
            Else
                Array.Copy(b, rP, buffer, offset, count)
                rP += count
            End If


            fCount -= count

        End SyncLock

        readFlag.Set()


        Return count
    End Function

    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
        If isClosed Then
            Throw New Exception("Попытка записи в закрытый поток")
        End If
        If count > BUFF_SIZE Then Throw New Exception("Недостаточная длина буфера для записи")
        ' Waits until free space, capacity minus unread bytes, can hold the whole request.
        Do While BUFF_SIZE - fCount < count
            readFlag.WaitOne()
        Loop

        SyncLock b
            ' Same wrap rule as Read: a write position at the end continues from index 0, and a
            ' block crossing the end is split into two copies.
            If wP >= (BUFF_SIZE) Then
                Array.Copy(buffer, offset, b, 0, count)
                wP = count
            ElseIf (count > BUFF_SIZE - wP) Then
                Dim part = BUFF_SIZE - wP
                Array.Copy(buffer, offset, b, wP, part)
                Array.Copy(buffer, offset + part, b, 0, count - part)

                wP = count - part
            Else
                Array.Copy(buffer, offset, b, wP, count)
                wP += count
            End If

            fCount += count

        End SyncLock
        writeFlag.Set()
    End Sub

    Public Overrides Sub Close()
        isClosed = True
        ' Wakes a reader parked in Read so it can return the remaining bytes, or 0 once the buffer
        ' is empty.
        writeFlag.Set()
        MyBase.Close()
    End Sub
End Class

End Namespace
