' Holds the data types for speech output: a status record for the text and reading position, an
' audio format with derived byte sizes, progress info, and a builder for a 44-byte PCM WAV header.
' The header's byte rate and block align are computed the same way as ABPS and SampleLen.
Imports System.ComponentModel


''--[структуры данных TTS]--
Imports System.IO

Namespace belvinia.kbTextToSpeech

''' <summary>
''' TextLength is cached only by the Text setter, so it matches Text as long as Text is changed
''' through that setter.
''' </summary>
Class kbTTSStatus
    Public Property Text As String
        Get
            Return _Text
        End Get
        Set(value As String)
            _Text = value
            _TextLength = value.Length
        End Set
    End Property
    Private _Text As String
    Public Property ReadingPosition As Integer
    Public Property ReadingLength As Integer
    Public ReadOnly Property TextLength As Integer
        Get
            Return _TextLength
        End Get
    End Property
    Private _TextLength As Integer
    Public Property TextFormat As String
    Public Property Engine As String
    Public Property TimeoutCount As Integer
End Class
<Serializable, XMLSerializable> _
Class kbTTSFMT

    Public Property Hz As Integer
    Public Property Ch As Integer
    Public Property Bt As Integer

    ''' <summary>
    ''' The parameter order is Hz, Bt, Ch, not the order the properties are declared in; Clone
    ''' passes them in that same order.
    ''' </summary>
    Sub New(Hz As Integer, Bt As Integer, Ch As Integer)
        Me.Hz = Hz
        Me.Bt = Bt
        Me.Ch = Ch
    End Sub

    Sub New()
    End Sub

    ''' <summary>
    ''' VB's / gives a Double, which is converted back to Integer on return; for example, Hz 22050,
    ''' Ch 1 and Bt 16 give 44100.
    ''' </summary>
    Public ReadOnly Property ABPS As Integer
        Get
            Return Hz * Ch * Bt / 8
        End Get
    End Property

    Public ReadOnly Property SampleLen As Integer
        Get
            Return Bt / 8
        End Get
    End Property

    Public Function IsEqualTo(x As kbTTSFMT) As Boolean
        ' Nothing counts as unequal; otherwise all three fields are compared by value, not by
        ' reference.
        If x Is Nothing Then Return False
        If Not (x.Hz = Hz AndAlso x.Bt = Bt AndAlso x.Ch = Ch) Then Return False
        Return True
    End Function
    Public Function Clone() As kbTTSFMT
        Return New kbTTSFMT(Hz, Bt, Ch)
    End Function
End Class
Class kbTTSProgressInfo
    Public Property Position As Integer
    Public Property Length As Integer
    Public Property AudioLength As TimeSpan
End Class

Class WAVheader

    ''' <summary>
    ''' BinaryWriter writes little-endian into a fixed 44-byte array; the stream cannot grow, and
    ''' the fields fill it exactly.
    ''' </summary>
    Shared Function Create(Samplerate As Integer, BitsPerSample As Short, Channels As Short, Optional dLength As Integer = 0) As Byte()

        Dim Length, L0 As Integer
        Dim pcmh(44 - 1) As Byte
        Dim stream As New MemoryStream(pcmh)
        Dim str As New IO.BinaryWriter(stream)
        ' Only a dLength of 2 sets the fixed data length; any other value gives 0.
        If dLength = 2 Then
            Length = 2147483602
        Else
            Length = 0
        End If

        ' The RIFF size leaves out its own 8-byte id and size field, so a Length of 0 gives 36.
        L0 = 44 + Length - 8

        str.Write(New Char() {"R", "I", "F", "F"})
        str.Write(L0)
        str.Write(New Char() {"W", "A", "V", "E", "f", "m", "t", " "})
        ' The fmt chunk is 16 bytes long, and format tag 1 marks plain PCM.
        str.Write(CType(16, Integer))
        str.Write(CType(1, Short))
        str.Write(Channels)
        str.Write(Samplerate)
        ' For example, 22050 Hz with 16 bits and 2 channels gives a byte rate of 88200 and a block
        ' align of 4.
        str.Write(CType(Samplerate * (BitsPerSample * Channels / 8), Integer))
        str.Write(CType(BitsPerSample * Channels / 8, Short))
        str.Write(BitsPerSample)
        str.Write(New Char() {"d", "a", "t", "a"})
        str.Write(CType(Length, Integer))
        ' Closing the writer and stream leaves the bytes already written in pcmh, which is
        ' returned.
        str.Close()
        stream.Close()
        Return pcmh
    End Function


End Class


End Namespace
