' Holds a PCM audio format as sample rate, bits per sample and channel count, with derived byte
' sizes, equality on all three fields, and copying.
Namespace belvinia.kbTTS
<Serializable>
<XMLSerializable>
Friend Class kbTTSFMT

    Public Sub New(ByVal Hz As Integer, ByVal Bt As Integer, ByVal Ch As Integer)
        Me.Hz = Hz
        Me.Bt = Bt
        Me.Ch = Ch
    End Sub

    Public Sub New()
    End Sub

    Public Property Hz As Integer
    Public Property Ch As Integer
    Public Property Bt As Integer

    Public ReadOnly Property ABPS As Integer
        Get
            ' Bytes per second; for 16000 Hz, mono, 16-bit this is 16000*1*16/8 = 32000, and
            ' SampleLen gives 16/8 = 2.
            Return CInt(Hz * Ch * Bt / 8)
        End Get
    End Property

    Public ReadOnly Property SampleLen As Integer
        Get
            Return CInt(Bt / 8)
        End Get
    End Property

    Public Function IsEqualTo(ByVal x As kbTTSFMT) As Boolean
        If x Is Nothing Then Return False
        If x.Hz <> Hz OrElse x.Bt <> Bt OrElse x.Ch <> Ch Then Return False
        Return True
    End Function

    Public Function Clone() As kbTTSFMT
        Return New kbTTSFMT(Hz, Bt, Ch)
    End Function

End Class
End Namespace
