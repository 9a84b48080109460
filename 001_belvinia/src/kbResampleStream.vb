' Write-only stream that stretches or shrinks two-byte sample data by the ratio RateOUT/RateIN and
' forwards the result to OutStream. Each Write converts only its own buffer, copying whole samples
' picked by position, so samples repeat when upsampling and drop when downsampling. RateIN,
' RateOUT and OutStream must be set before the first Write.
Imports System.IO

Namespace belvinia
Class kbResampleStream
    Inherits Stream
    Dim _lenght As Long
    Public fmtIN As kbTextToSpeech.kbTTSFMT
    Public fmtOUT As kbTextToSpeech.kbTTSFMT
    Public RateIN As Integer
    Public RateOUT As Integer

    Friend OutStream As Stream
    ''' <summary>
    ''' Reading and seeking are reported unsupported; Read returns 0 bytes.
    ''' </summary>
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
            Return True
        End Get
    End Property

    Public Overrides Sub Flush()

    End Sub

    Public Overrides ReadOnly Property Length As Long
        Get
            Return _lenght
        End Get
    End Property

    Public Overrides Property Position As Long
        Get
            Return _lenght
        End Get
        Set(ByVal value As Long)

        End Set
    End Property

    Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
        Return 0
    End Function

    Public Overrides Function Seek(offset As Long, origin As System.IO.SeekOrigin) As Long
        Return _lenght
    End Function

    Public Overrides Sub SetLength(value As Long)

    End Sub

    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
        Dim ratio As Single
        Dim NEWC As Integer
        Dim OUTBUF() As Byte
        Dim FRAMEoffset As Integer
        ' With input 8000 and output 16000 the ratio is 2.
        ratio = RateOUT / RateIN
        ' Example: 100 bytes at ratio 2 gives 200 output bytes, that is 100 samples.
        NEWC = (((count / 2) * ratio) * 2)
        ' Keeps the output a whole number of two-byte samples.
        If (NEWC Mod 2) <> 0 Then NEWC -= 1
        ReDim OUTBUF(NEWC - 1)
        Dim INC As Integer
        For i = 0 To NEWC - 1 Step 2
            ' Maps an output byte back to an input byte by dividing by the ratio; an odd result
            ' drops by one so both copied bytes belong to one sample. At ratio 2, output byte 6
            ' gives 3, lowered to 2, so output sample 3 copies input sample 1.
            INC = (i) / (ratio)
            If (INC Mod 2) Then INC -= 1
            OUTBUF(i) = buffer(offset + INC)
            OUTBUF(i + 1) = buffer(offset + INC + 1)
        Next
        OutStream.Write(OUTBUF, 0, NEWC)
    End Sub

    Public Sub New()

    End Sub
    Public Sub New(ByRef OutputStream As Stream)
        OutStream = OutputStream
    End Sub

End Class
End Namespace
