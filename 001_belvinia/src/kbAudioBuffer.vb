' Gives indexed access to interleaved 16-bit or float samples inside a raw byte array. It goes
' through the SampleConverter in data and uses the channel count of a private format copy.
' PutBytes must run before any indexing, because it sets the array, the byte offset and the
' lengths.
Namespace belvinia
  Class kbAudioBuffer
    Friend data As SampleConverter, FMT As kbTextToSpeech.kbTTSFMT
    Private bytelen As Integer, s16len As Integer, s32len As Integer, offset As Integer
    Public Sub New(ByVal f As kbTextToSpeech.kbTTSFMT)
      FMT = f.Clone
    End Sub
    Friend Sub PutBytes(b() As Byte, offset As Integer, count As Integer)
      data.binary = b : Me.offset = offset
      bytelen = count
      ' Both lengths are divided by the channel count. For example, 4096 bytes of stereo give
      ' s16len 1024 and s32len 512. Fractions are rounded on assignment to Integer.
      s16len = count / 2 / FMT.Ch
      s32len = count / 4 / FMT.Ch
    End Sub

    Default Friend Property Sample16(ByVal ch As Integer, i As Integer) As Short
      Get
        ' Index = offset/2 + i*Ch + ch. For example, a byte offset of 8 in stereo with i=3 and
        ' ch=1 gives 4+6+1 = 11.
        Return data.s16(offset / 2 + i * FMT.Ch + ch)
      End Get
      Set(ByVal value As Short)
        data.s16(offset / 2 + i * FMT.Ch + ch) = value
      End Set
    End Property

    Friend Property Sample32(ByVal ch As Integer, i As Integer) As Single
      Get
        Return data.sFloat(offset / 4 + i * FMT.Ch + ch)
      End Get
      Set(ByVal value As Single)
        data.sFloat(offset / 4 + i * FMT.Ch + ch) = value
      End Set
    End Property

    Friend ReadOnly Property Sample16Count As Integer 'Number of VALUES. Sampe count is this divided by Channel Count
      Get
        Return s16len
      End Get
    End Property

    Friend ReadOnly Property Sample32Count As Integer
      Get
        Return s32len
      End Get
    End Property

    Friend Sub ApplyGain(ByVal ch As Integer, i As Integer, ByVal g As Single)
      ' Only attenuates: a gain of 1 or more leaves the sample unchanged. FMT.Bt picks the 16-bit
      ' or the float view.
      If g >= 1.0! Then Return
      If FMT.Bt = 16 Then
        Sample16(ch, i) = Me.Sample16(ch, i) * g
      Else
        Sample32(ch, i) = Me.Sample32(ch, i) * g
      End If
    End Sub

    ''' <summary>
    ''' The property has no declared type, so it returns Object. Any depth other than 16 uses the
    ''' float count.
    ''' </summary>
    Friend ReadOnly Property SampleCount
      Get
        If FMT.Bt = 16 Then Return s16len Else Return s32len
      End Get
    End Property

  End Class
End Namespace
