' Presents two speech engines as one synthesizer: text is cut at SplitChar and the pieces are
' spoken in turn, the first by tts1, the next by tts2, and so on. Speak queues the pieces and
' starts the first one, each engine's Complete event then starts the next, and the mixer raises
' its own Complete once the queue is empty. Progress from the active engine is offset by the
' characters already spoken, so listeners see one running position. SetVoice has to run first,
' because it creates both engines.
Namespace belvinia
Friend Class kbTTSmixer
    Implements kbTextToSpeech.IkbTTSSynth

    ''' <summary>
    ''' Separator that callers put into the text to mark where speech passes to the other engine.
    ''' </summary>
    Public Const SplitChar As Char = ChrW(&HFE0F)

    Public WithEvents tts1 As kbTextToSpeech.IkbTTSSynth
    Public WithEvents tts2 As kbTextToSpeech.IkbTTSSynth

    Public IsXML1 As Boolean
    Public IsXML2 As Boolean

    Public OutStream As IO.Stream

    ''' <summary>
    ''' Segments waiting to be spoken; ttsComplete takes them from here one at a time.
    ''' </summary>
    Private Lines As New Queue(Of String)
    ''' <summary>
    ''' Engine for the next segment: 0 means tts1 and 1 means tts2. After a segment starts, 1 means
    ''' tts1 is the engine speaking.
    ''' </summary>
    Private ttsI As Integer = 0

    ''' <summary>
    ''' Characters in the segments that have already finished.
    ''' </summary>
    Private gPos As Integer
    ''' <summary>
    ''' Total characters in all segments, reported as the progress length.
    ''' </summary>
    Private gLen As Integer
    Private gAudio As TimeSpan

    ''' <summary>
    ''' Length of the segment now speaking. It is added to gPos when the next segment is taken.
    ''' </summary>
    Private tLen As Integer

    Public Sub Speak(ByVal TextToSpeak As String, ByVal IsXML As Boolean) Implements kbTextToSpeech.IkbTTSSynth.Speak

        Dim ss As String() = Split(TextToSpeak, SplitChar)

        ' Resets the offsets so positions for this text count from zero.
        gLen = 0
        tLen = 0
        gPos = 0

        For Each s As String In ss
            Lines.Enqueue(s)
            gLen = gLen + s.Length
        Next

        ttsI = 0

        ' Starts the first segment directly. Each later segment starts from an engine's Complete
        ' event.
        ttsComplete(True)

    End Sub

    Private Sub ttsComplete(ByVal Success As Boolean) Handles tts1.Complete, tts2.Complete
        If Lines.Count = 0 Then
            RaiseEvent Complete(True)
        Else
            ' For the segments "Hello " and "мир": when "мир" is taken, gPos becomes 0 + 6. On the
            ' first call tLen is 0, so gPos stays 0.
            gPos = gPos + tLen
            Dim s As String = Lines.Dequeue()
            tLen = s.Length
            ' Segments alternate between the engines, and each engine uses its own IsXML flag.
            If ttsI = 0 Then
                tts1.Speak(s, IsXML1)
                ttsI = 1
            Else
                tts2.Speak(s, IsXML2)
                ttsI = 0
            End If
        End If
    End Sub

    Private Sub ttsProgress(ByVal e As kbTextToSpeech.kbTTSProgressInfo) Handles tts1.Progress, tts2.Progress
        Dim xe As New kbTextToSpeech.kbTTSProgressInfo
        ' Adds the engine's position inside its segment to the finished characters. With gPos 6
        ' and an engine position of 2, the report is 8 of gLen 9.
        xe.Position = gPos + e.Position
        xe.Length = gLen
        xe.AudioLength = gAudio.Add(e.AudioLength)
        RaiseEvent Progress(xe)
    End Sub

    ''' <summary>
    ''' Speaks the segments one after another, alternating the engines as Speak does, and returns
    ''' when the last one is spoken.
    ''' </summary>
    Public Sub SpeakSync(ByVal TextToSpeak As String, ByVal IsXML As Boolean) Implements kbTextToSpeech.IkbTTSSynth.SpeakSync
        Dim i As Integer = 0
        For Each s As String In Split(TextToSpeak, SplitChar)
            If i Mod 2 = 0 Then tts1.SpeakSync(s, IsXML1) Else tts2.SpeakSync(s, IsXML2)
            i += 1
        Next
    End Sub

    Public ReadOnly Property Speaking As Boolean Implements kbTextToSpeech.IkbTTSSynth.Speaking
        Get
            ' Speaking is true while segments are still queued, covering the moment between one
            ' engine's Complete and the next Speak.
            Return Lines.Count > 0 OrElse tts1.Speaking OrElse tts2.Speaking
        End Get
    End Property

    Public Sub Cancel() Implements kbTextToSpeech.IkbTTSSynth.Cancel

    End Sub

    Public Event Complete(ByVal Success As Boolean) Implements kbTextToSpeech.IkbTTSSynth.Complete

    Public Property Format() As kbTextToSpeech.kbTTSFMT Implements kbTextToSpeech.IkbTTSSynth.Format
        Get
            Return tts1.Format
        End Get
        Set(ByVal value As kbTextToSpeech.kbTTSFMT)
            ' Both engines get the same format, so their audio matches on the shared output.
            tts1.Format = value
            tts2.Format = value
        End Set
    End Property

    Public Function GetVoices() As String() Implements kbTextToSpeech.IkbTTSSynth.GetVoices
        Return Nothing
    End Function

    Friend Event Progress(ByVal obj As kbTextToSpeech.kbTTSProgressInfo) Implements kbTextToSpeech.IkbTTSSynth.Progress

    Public Sub SetOutput(ByRef OutStream As System.IO.Stream) Implements kbTextToSpeech.IkbTTSSynth.SetOutput
        Me.OutStream = OutStream
        ' Both engines write to the same stream, so their segments follow one another in it.
        tts1.SetOutput(OutStream)
        tts2.SetOutput(OutStream)
    End Sub

    Public Function SetVoice(ByVal VoiceString As String) As Boolean Implements kbTextToSpeech.IkbTTSSynth.SetVoice
        Dim voices() As String = Split(VoiceString, "|")

        ' Each entry is "prefix:voice". The prefix picks the engine class, and Substring removes
        ' the prefix, 5 characters for ".NET:" and 6 for "SAPI5:".
        If voices(0).StartsWith(".NET:") Then
            tts1 = New kbTextToSpeech.kbTTSDotNet
            tts1.SetVoice(voices(0).Substring(5))
        ElseIf voices(0).StartsWith("SAPI5:") Then
            tts1 = New kbTextToSpeech.kbTTSSpeechLib
            tts1.SetVoice(voices(0).Substring(6))
        End If

        If voices(1).StartsWith(".NET:") Then
            tts2 = New kbTextToSpeech.kbTTSDotNet
            tts2.SetVoice(voices(1).Substring(5))
        ElseIf voices(1).StartsWith("SAPI5:") Then
            tts2 = New kbTextToSpeech.kbTTSSpeechLib
            tts2.SetVoice(voices(1).Substring(6))
        End If

        ' Gives tts2 the format of tts1 so the mixed audio has one format.
        tts2.Format = tts1.Format

        Return True            ' Не используется

    End Function

    Public ReadOnly Property Status() As kbTextToSpeech.kbTTSStatus Implements kbTextToSpeech.IkbTTSSynth.Status
        Get
            ' Reports the engine that was started last.
            Return If(ttsI = 1, tts1, tts2).Status
        End Get
    End Property

#Region "IDisposable Support"

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Visual Basic теперь добавляет код, чтобы он правильно реализовывал шаблон высвобождаемого класса.
    Public Sub Dispose() Implements kbTextToSpeech.IkbTTSSynth.Dispose
        ' Не изменяйте этот код. Поместите код очистки выше в код Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
End Namespace
