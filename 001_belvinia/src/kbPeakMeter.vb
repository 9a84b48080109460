' Measures loudness peaks in 16-bit audio byte buffers. AddSamples feeds three readouts: a
' real-time peak cleared on each read, a held peak that decays on each read, and a queue of
' per-interval peaks. Values are scaled by 2^15 so that full scale is about 1.
Namespace belvinia
Class kbPeakMeter

    Private PeakQ As New Queue(Of Single)

    Friend PeakEnabled As Boolean
    Private PeakInterval As Integer
    Private RefreshRate As Integer
    Private _peakfade As Integer
    Private _peakrt As Integer
    Private _peakb As Integer
    Private _c As Integer
    Private PeakOffset As Integer = 0
    Private fadespeed As Integer = 2 ^ 11

    Friend Peaks As New Queue(Of Single)

    Friend ReadOnly Property PeakFaded As Single
        Get
            ' Each read lowers the held peak by fadespeed, which is 1/16 of full scale, so a
            ' full-scale peak falls to zero after 16 reads unless a louder sample resets it.
            PeakFaded = _peakfade / 2 ^ 15
            If _peakfade > fadespeed Then
                _peakfade -= fadespeed
            Else
                _peakfade = 0
            End If
        End Get
    End Property

    Friend ReadOnly Property PeakRealTime As Single
        Get
            PeakRealTime = _peakrt / 2 ^ 15
            ' Cleared on read, so the next value covers only samples added since this read.
            _peakrt = 0
        End Get
    End Property

    Friend ReadOnly Property PeakBuffered As Single
        Get
            ' -1 means no interval peak is waiting.
            If Peaks.Count = 0 Then Return -1.0F
            Return Peaks.Dequeue
        End Get
    End Property

    Friend Sub AddSamples(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer)

        If Enabled = False Then Exit Sub

        Dim sample As Integer

        For n = offset To count + offset - 1 Step _step


            sample = BitConverter.ToInt16(buffer, n)

            sample = Math.Abs(sample)

            If sample > _peakrt Then
                _peakrt = sample
                _peakfade = sample
            End If

            If sample > _peakb Then _peakb = sample

            _c += 1 'frames

            If _c >= PeakInterval Then

                ' At most six peaks wait; further interval peaks are dropped until readers dequeue
                ' some.
                If Peaks.Count < 6 Then Peaks.Enqueue(_peakb / 2 ^ 15)

                _c = 0
                _peakb = 0

            End If

        Next
    End Sub


    Private _step As Integer = 2

    Private scaledown As Integer = 1

    Public Property Enabled As Boolean = True
    Public Sub New(ByVal fmt As belvinia.kbTextToSpeech.kbTTSFMT, Optional ByVal refreshinterval As Integer = 33)


        ' For example, 2 channels at 22050 Hz and 33 ms give Int(1455.3) = 1455 samples, counted
        ' across channels, per buffered peak.
        PeakInterval = Int(fmt.Ch * fmt.Hz * (refreshinterval) / 1000) / scaledown

        _step = (fmt.Bt / 8) * scaledown

    End Sub

    Friend Sub clear()
        _peakb = 0
    End Sub


End Class


End Namespace
