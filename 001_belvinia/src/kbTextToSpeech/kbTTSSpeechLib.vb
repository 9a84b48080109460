' Wraps the SpeechLib SpVoice COM object behind IkbTTSSynth, so callers can list and pick voices,
' speak asynchronously or synchronously, cancel, and send audio into a .NET stream. Each Speak
' stores the returned stream number, and the EndStream handler clears it and raises Complete;
' Speaking reports that stored number. Word events become Progress events and update the
' kbTTSStatus object. The Slformats table maps rate, bits and channels to SpeechLib format type
' values in both directions, and the TroubleShootDisableSpeechLib setting turns most members into
' no-ops that create no COM object.
Imports System.Runtime.InteropServices.ComTypes

Namespace belvinia.kbTextToSpeech
Friend Class kbTTSSpeechLib
    Implements IkbTTSSynth

    ''' <summary>
    ''' Status object exposed through Status; Speak, SpeakSync, SetVoice and tts_Word write into it.
    ''' </summary>
    Dim _Status As New kbTTSStatus

    ''' <summary>
    ''' Lists voices once, using a temporary instance, and reuses the result for the rest of the
    ''' process. An empty result is cached too, and later blacklist changes are not picked up. While
    ''' SpeechLib is disabled it returns an empty array without caching.
    ''' </summary>
    Friend Shared ReadOnly Property CachedVoices As String()
        Get
            If SettingsContainer.Settings.TTS.TroubleShootDisableSpeechLib Then Return {}
            If _CachedVoices IsNot Nothing Then Return _CachedVoices
            CacheVoices()
            Return _CachedVoices
        End Get
    End Property

    Private Shared _CachedVoices As String() = Nothing
    Private Shared Sub CacheVoices()
        Dim sl As New kbTTSSpeechLib
        _CachedVoices = sl.GetVoices
        sl.Dispose()
    End Sub

    Public ReadOnly Property Status As kbTTSStatus Implements IkbTTSSynth.Status
        Get
            Return _Status
        End Get
    End Property

    ''' <summary>
    ''' Stream number of the speech in progress, or -1 when idle. EndStream events for other
    ''' streams, such as the empty one Cancel queues, leave it unchanged.
    ''' </summary>
    Private ssteramindex As Integer = -1
    Public ReadOnly Property Speaking As Boolean Implements IkbTTSSynth.Speaking
        Get
            Return ssteramindex >= 0
        End Get
    End Property

    Public Sub New()
        If SettingsContainer.Settings.TTS.TroubleShootDisableSpeechLib Then Exit Sub
        ' Left as Nothing when SpeechLib is disabled; the Format getter checks for this.
        tts = New SpeechLib.SpVoice()
    End Sub

    Private WithEvents tts As SpeechLib.SpVoice

    Friend Event Progress As IkbTTSSynth.ProgressEventHandler Implements IkbTTSSynth.Progress
    Dim _fmt As kbTTSFMT
    Public Property Format As kbTTSFMT Implements IkbTTSSynth.Format
        Get
            ' Computed only once. It starts at 16000 Hz, 16 bit, mono and is overwritten by the
            ' table row whose type equals the current output format type; with no match or no tts
            ' the default stays.
            If _fmt Is Nothing Then
                _fmt = New kbTTSFMT(16000, 16, 1)
                For i = 0 To Slformats.GetLength(0) - 1
                    If tts IsNot Nothing AndAlso tts.AudioOutputStream.Format.Type = Slformats(i, 3) Then
                        _fmt.Hz = Slformats(i, 0)
                        _fmt.Bt = Slformats(i, 1)
                        _fmt.Ch = Slformats(i, 2)
                    End If
                Next
            End If
            Return _fmt
        End Get
        Set(value As kbTTSFMT)
            _fmt = value
            If SettingsContainer.Settings.TTS.TroubleShootDisableSpeechLib Then Exit Property
            ' The format type is found from the Hz, Bt and Ch values through FmtIndex.
            tts.AudioOutputStream.Format.Type = FmtIndex(value)
        End Set
    End Property

    Dim ws As sSteramWarper
    Dim _textlength As Integer
    Dim _cancelled As Boolean
    Public Sub Cancel() Implements IkbTTSSynth.Cancel
        If SettingsContainer.Settings.TTS.TroubleShootDisableSpeechLib Then Exit Sub
        _cancelled = True
        ' Speaking an empty string with SVSFPurgeBeforeSpeak discards current and queued speech;
        ' _cancelled makes the later Complete report False.
        If tts IsNot Nothing Then tts.Speak("", SpeechLib.SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak)
        DebugCollector.UnRegister(Me)
    End Sub

    Public Event Complete As IkbTTSSynth.CompleteEventHandler Implements IkbTTSSynth.Complete

    Public Function GetVoices() As String() Implements IkbTTSSynth.GetVoices
        If SettingsContainer.Settings.TTS.TroubleShootDisableSpeechLib Then Return {}
        Dim sl As New List(Of String)
        ' The blacklist holds one voice name per CRLF-separated line; matches are exact and
        ' case-sensitive.
        sl.AddRange(Split(SettingsContainer.Settings.TTS.TroubleShootBlacklistSpeechlib, vbCrLf))
        Dim names As New List(Of String)
        Dim ct As Integer = -1
        Try
            ' If the voice list cannot be read, the error is shown and an empty array is returned.
            ct = tts.GetVoices().Count - 1
        Catch ex As Exception
            showerr(ex.ToString)
            Return {}
        End Try
        Dim errstr As New Text.StringBuilder
        For n = 0 To ct
            Dim vname As String
            ' Errors for single voices are collected with the voice index and shown once after the
            ' loop, so one bad voice does not hide the rest.
            Try
                vname = tts.GetVoices().Item(n).GetAttribute("Name")
                If sl.Contains(vname) Then Continue For
                names.Add(vname)
            Catch ex As Exception
                errstr.AppendLine()
                errstr.AppendLine(n)
                errstr.AppendLine(ex.ToString())
            End Try
        Next
        If errstr.Length > 0 Then
            showerr(errstr.ToString())
        End If
        Return names.ToArray
    End Function

    Private Sub showerr(ex As String)
        Initialize.ShowErr(ex, "SpeechLib")
    End Sub

    Public Sub SetOutput(ByRef OutStream As IO.Stream) Implements IkbTTSSynth.SetOutput
        If SettingsContainer.Settings.TTS.TroubleShootDisableSpeechLib Then Exit Sub
        ' Audio goes into OutStream by wrapping it as a COM IStream inside an SpCustomStream that
        ' takes the voice's current format type; setting Format afterwards changes the format of
        ' this stream.
        ws = New sSteramWarper()
        ws.BaseStream = OutStream

        Dim spstream As SpeechLib.SpCustomStream = New SpeechLib.SpCustomStream()

        spstream.Format.Type = tts.AudioOutputStream.Format.Type
        spstream.BaseStream = ws
        tts.AudioOutputStream = spstream
    End Sub

    Public Function SetVoice(VoiceString As String) As Boolean Implements IkbTTSSynth.SetVoice
        If SettingsContainer.Settings.TTS.TroubleShootDisableSpeechLib Then Return False
        Dim sl As New List(Of String)
        sl.AddRange(Split(SettingsContainer.Settings.TTS.TroubleShootBlacklistSpeechlib, vbCrLf))
        If sl.Contains(VoiceString) Then Return False

        ' Matches the voice's Name attribute exactly. A blacklisted or unknown name returns False
        ' and leaves the current voice and Status.Engine unchanged.
        For n = 0 To tts.GetVoices().Count - 1
            If VoiceString = tts.GetVoices().Item(n).GetAttribute("Name") Then
                tts.Voice = tts.GetVoices().Item(n)
                Status.Engine = VoiceString
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub Speak(TextToSpeak As String, IsXML As Boolean) Implements IkbTTSSynth.Speak
        If SettingsContainer.Settings.TTS.TroubleShootDisableSpeechLib Then Exit Sub
        ' Empty or Nothing text is replaced by one space, so the engine still receives a request
        ' and returns a stream number.
        If String.IsNullOrEmpty(TextToSpeak) Then TextToSpeak = " "
        _textlength = TextToSpeak.Length
        _cancelled = False
        Status.Text = TextToSpeak
        Status.TextFormat = IIf(IsXML, "XML", "plain text / engine specific")
        ' Registered here and unregistered on EndStream, Cancel or Dispose.
        DebugCollector.Register(Me)

        Try
            If IsXML Then
                ' The async flag makes Speak return at once with the stream number that EndStream
                ' later reports.
                ssteramindex = tts.Speak(TextToSpeak, SpeechLib.SpeechVoiceSpeakFlags.SVSFIsXML Or
                                                  SpeechLib.SpeechVoiceSpeakFlags.SVSFlagsAsync)
            Else
                ssteramindex = tts.Speak(TextToSpeak, SpeechLib.SpeechVoiceSpeakFlags.SVSFlagsAsync)
            End If
        Catch ex As Exception
            ' HRESULT 0x80004005 is shown to the user with the exception text and swallowed, so
            ' ssteramindex keeps its previous value; any other exception is rethrown.
            If ex.ToString.Contains("0x80004005") Then
                My.Forms.frmMyError.ShowErr("Ошибка 0x80004005, переустановите голосовой движок. Подробности в разделе FAQ на сайте программы." + vbCrLf + "http://tts-reader.example/faq/0-1#3" + vbCrLf + vbCrLf + ex.ToString, "SpeechLibException 0x80004005", Now)
            Else
                Throw ex
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same setup as Speak but without the async flag, so the call blocks until speech ends; it
    ''' also purges anything queued before starting.
    ''' </summary>
    Public Sub SpeakSync(TextToSpeak As String, IsXML As Boolean) Implements IkbTTSSynth.SpeakSync
        If SettingsContainer.Settings.TTS.TroubleShootDisableSpeechLib Then Exit Sub
        If String.IsNullOrEmpty(TextToSpeak) Then TextToSpeak = " "
        _textlength = TextToSpeak.Length
        _cancelled = False
        Status.Text = TextToSpeak
        Status.TextFormat = IIf(IsXML, "XML", "plain text / engine specific")
        DebugCollector.Register(Me)
        If IsXML Then
            ssteramindex = tts.Speak(TextToSpeak, SpeechLib.SpeechVoiceSpeakFlags.SVSFIsXML Or
                                                  SpeechLib.SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak
                                     )
        Else
            ssteramindex = tts.Speak(TextToSpeak, SpeechLib.SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak)
        End If
    End Sub

    ''' <summary>
    ''' Unregisters for every finished stream, but clears ssteramindex and raises Complete only for
    ''' the stream started last. Complete carries True unless Cancel has run since that Speak.
    ''' </summary>
    Private Sub tts_EndStream(StreamNumber As Integer, StreamPosition As Object) Handles tts.EndStream
        DebugCollector.UnRegister(Me)
        If ssteramindex <> StreamNumber Then Exit Sub
        ssteramindex = -1
        RaiseEvent Complete(Not _cancelled)
    End Sub

    Private Sub tts_Word(StreamNumber As Integer, StreamPosition As Object, CharacterPosition As Integer, Length As Integer) Handles tts.Word
        Dim p As New kbTTSProgressInfo
        p.Position = CharacterPosition
        p.Length = _textlength
        ' StreamPosition divided by Format.ABPS is converted to a whole number of seconds of audio
        ' produced so far; Position measured against Length gives the share of the text reached.
        p.AudioLength = New TimeSpan(0, 0, (StreamPosition / Format.ABPS))
        RaiseEvent Progress(p)
        Status.ReadingPosition = CharacterPosition
        ' ReadingLength is the current word's length, unlike p.Length, which is the length of the
        ' whole text.
        Status.ReadingLength = Length
    End Sub

    ''' <summary>
    ''' Each row holds the Hz, Bt and Ch values of a kbTTSFMT followed by the matching SpeechLib
    ''' format type value, which is the column that Format and FmtIndex compare.
    ''' </summary>
    Private Slformats(,) As Integer = {
                        {8000, 8, 1, 4},
                        {8000, 8, 2, 5},
                        {8000, 16, 1, 6},
                        {8000, 16, 2, 7},
                        {11025, 8, 1, 8},
                        {11025, 8, 2, 9},
                        {11025, 16, 1, 10},
                        {11025, 16, 2, 11},
                        {12000, 8, 1, 12},
                        {12000, 8, 2, 13},
                        {12000, 16, 1, 14},
                        {12000, 16, 2, 15},
                        {16000, 8, 1, 16},
                        {16000, 8, 2, 17},
                        {16000, 16, 1, 18},
                        {16000, 16, 2, 19},
                        {22050, 8, 1, 20},
                        {22050, 8, 2, 21},
                        {22050, 16, 1, 22},
                        {22050, 16, 2, 23},
                        {24000, 8, 1, 24},
                        {24000, 8, 2, 25},
                        {24000, 16, 1, 26},
                        {24000, 16, 2, 27},
                        {32000, 8, 1, 28},
                        {32000, 8, 2, 29},
                        {32000, 16, 1, 30},
                        {32000, 16, 2, 31},
                        {44100, 8, 1, 32},
                        {44100, 8, 2, 33},
                        {44100, 16, 1, 34},
                        {44100, 16, 2, 35},
                        {48000, 8, 1, 36},
                        {48000, 8, 2, 37},
                        {48000, 16, 1, 38},
                        {48000, 16, 2, 39}}
    ''' <summary>
    ''' Linear search for the row matching Hz, Bt and Ch exactly; for example 22050, 16, 1 returns
    ''' 22. Returns -1 when no row matches.
    ''' </summary>
    Private Function FmtIndex(f As kbTTSFMT) As Integer
        For i = 0 To Slformats.GetLength(0) - 1
            If Slformats(i, 0) = f.Hz AndAlso Slformats(i, 1) = f.Bt AndAlso Slformats(i, 2) = f.Ch Then Return Slformats(i, 3)
        Next
        Return -1
    End Function

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Releases the reference to the COM voice only on explicit disposal; repeated calls do
        ' nothing more.
        If Not Me.disposedValue Then
            If disposing Then
                Me.tts = Nothing
                DebugCollector.UnRegister(Me)
            End If
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Minimal COM IStream that SpCustomStream writes audio into; only Write does anything, and
    ''' every other member is a no-op.
    ''' </summary>
    Private Class sSteramWarper
        Implements IStream

        Public Sub Clone(ByRef ppstm As System.Runtime.InteropServices.ComTypes.IStream) Implements IStream.Clone
        End Sub

        Public Sub Commit(grfCommitFlags As Integer) Implements IStream.Commit
        End Sub

        Public Sub CopyTo(pstm As IStream, cb As Long, pcbRead As IntPtr, pcbWritten As IntPtr) Implements IStream.CopyTo
        End Sub

        Public Sub LockRegion(libOffset As Long, cb As Long, dwLockType As Integer) Implements IStream.LockRegion
        End Sub

        Public Sub Read(pv As Byte(), cb As Integer, pcbRead As IntPtr) Implements IStream.Read

        End Sub

        Public Sub Revert() Implements IStream.Revert
        End Sub

        Public Sub Seek(dlibMove As Long, dwOrigin As Integer, plibNewPosition As IntPtr) Implements IStream.Seek
        End Sub

        Public Sub SetSize(libNewSize As Long) Implements IStream.SetSize
        End Sub

        Public Sub Stat(ByRef pstatstg As System.Runtime.InteropServices.ComTypes.STATSTG, grfStatFlag As Integer) Implements IStream.Stat
        End Sub

        Public Sub UnlockRegion(libOffset As Long, cb As Long, dwLockType As Integer) Implements IStream.UnlockRegion
        End Sub

        ''' <summary>
        ''' Forwards cb bytes to the wrapped .NET stream and drops them when none is set; pcbWritten
        ''' is not filled in.
        ''' </summary>
        Public Sub Write(pv() As Byte, cb As Integer, pcbWritten As System.IntPtr) Implements IStream.Write
            If BaseStream Is Nothing Then Exit Sub
            BaseStream.Write(pv, 0, cb)
        End Sub
        Dim _BaseStream As System.IO.Stream
        Public Property BaseStream As IO.Stream
            Get
                Return _BaseStream
            End Get
            Set(value As IO.Stream)
                _BaseStream = value
            End Set
        End Property
    End Class

End Class
End Namespace
