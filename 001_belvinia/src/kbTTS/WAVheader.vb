' Builds a 44-byte little-endian PCM WAV header in memory by writing the RIFF, fmt and data chunk
' fields through a BinaryWriter over a preallocated array, which is returned.
Imports System.IO
Namespace belvinia.kbTTS
Friend Class WAVheader

    Public Shared Function Create(ByVal Samplerate As Integer, ByVal BitsPerSample As Short, ByVal Channels As Short, Optional ByVal dLength As Integer = 0) As Byte()
        Dim dataLength As Integer
        If dLength = 2 Then
            dataLength = 2147483602
        Else
            dataLength = 0
        End If
        Dim fileSize As Integer = 44 + dataLength - 8
        Dim arr(43) As Byte
        Dim m As New MemoryStream(arr)
        Dim bw As New BinaryWriter(m)

        bw.Write(New Char() {"R", "I", "F", "F"})
        bw.Write(fileSize)
        bw.Write(New Char() {"W", "A", "V", "E", "f", "m", "t", " "})
        bw.Write(16)
        bw.Write(CShort((1)))
        bw.Write(Channels)
        bw.Write(Samplerate)
        ' Byte rate and block align both come from BitsPerSample*Channels/8; for 16000 Hz, 16
        ' bits, mono that is 2-byte blocks and 32000 bytes per second.
        bw.Write(CInt((Samplerate * ((CShort((BitsPerSample * Channels)) / 8)))))
        bw.Write(CShort(((CShort((BitsPerSample * Channels)) / 8))))
        bw.Write(BitsPerSample)
        bw.Write(New Char() {"d", "a", "t", "a"})
        bw.Write(dataLength)
        bw.Close()
        m.Close()
        Return arr
    End Function

End Class
End Namespace
