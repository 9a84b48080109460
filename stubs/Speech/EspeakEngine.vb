' Stand-in engine shared by the System.Speech.Synthesis and SpeechLib (SpVoice) stand-ins: it speaks
' through Debian's espeak-ng, converts the audio with sox to the asked PCM format, hands the raw PCM to
' an output (a writer, the default audio device, or nowhere) and reports each spoken word of the input.
Imports System.Diagnostics
Imports System.IO
Imports System.Threading

Namespace StubSpeech

    ''' <summary>One voice of `espeak-ng --voices`: its VoiceName column and its Language column (given to -v).</summary>
    Public Class EspeakVoice
        Public ReadOnly Name As String
        Public ReadOnly Language As String
        Friend Sub New(name As String, language As String)
            Me.Name = name
            Me.Language = language
        End Sub
    End Class

    ''' <summary>One text to speak with the voice, format and output it was queued with.</summary>
    Public Class EspeakJob
        Public ReadOnly Text As String
        Public ReadOnly IsSsml As Boolean
        Public ReadOnly Tag As Object
        Friend Voice As EspeakVoice
        Friend Hz, Bits, Channels As Integer
        Friend Output As Action(Of Byte(), Integer, Integer)
        Friend ToDevice As Boolean
        Friend Cancelled As Boolean
        Friend Proc As Process
        Friend [Error] As Exception
        Private ReadOnly _done As New ManualResetEvent(False)
        Friend Sub New(text As String, isSsml As Boolean, tag As Object)
            Me.Text = text
            Me.IsSsml = isSsml
            Me.Tag = tag
        End Sub
        Public ReadOnly Property IsCompleted As Boolean
            Get
                Return _done.WaitOne(0)
            End Get
        End Property
        Friend Sub Finish()
            _done.Set()
        End Sub
        ''' <summary>Blocks until the job is spoken or cancelled; rethrows a synthesis failure.</summary>
        Public Sub Wait()
            _done.WaitOne()
            If [Error] IsNot Nothing Then Throw New InvalidOperationException([Error].Message, [Error])
        End Sub
    End Class

    Public Class EspeakEngine
        Implements IDisposable

        Private Shared _voices As List(Of EspeakVoice)
        ''' <summary>The voices espeak-ng lists, read once per process.</summary>
        Public Shared ReadOnly Property Voices As List(Of EspeakVoice)
            Get
                If _voices Is Nothing Then
                    Dim list As New List(Of EspeakVoice)
                    Dim p = Process.Start(New ProcessStartInfo("espeak-ng", "--voices") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    p.StandardOutput.ReadLine() ' column heads
                    Do
                        Dim line = p.StandardOutput.ReadLine()
                        If line Is Nothing Then Exit Do
                        ' Pty Language Age/Gender VoiceName File [Other Languages]
                        Dim cols = line.Split(New Char() {" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
                        If cols.Length >= 5 Then list.Add(New EspeakVoice(cols(3), cols(1)))
                    Loop
                    p.WaitForExit()
                    _voices = list
                End If
                Return _voices
            End Get
        End Property

        ''' <summary>Nothing speaks with espeak-ng's default voice.</summary>
        Public Voice As EspeakVoice
        Public Hz As Integer = 22050
        Public Bits As Integer = 16
        Public Channels As Integer = 1
        ''' <summary>Takes the raw PCM (buffer, offset, count). Nothing with ToDevice False discards the audio.</summary>
        Public Output As Action(Of Byte(), Integer, Integer)
        Public ToDevice As Boolean = True

        ''' <summary>A word starts: the job, its character position and length in the job's text, the bytes written so far, the audio time so far.</summary>
        Public Event Word(job As EspeakJob, position As Integer, length As Integer, bytePosition As Long, audioPosition As TimeSpan)
        ''' <summary>A job ended: spoken, cancelled, or failed (job.Error).</summary>
        Public Event Finished(job As EspeakJob, bytePosition As Long)

        Private ReadOnly _lock As New Object
        Private ReadOnly _queue As New Queue(Of EspeakJob)
        Private _current As EspeakJob
        Private _worker As Thread
        Private _paused As Boolean
        Private _disposed As Boolean

        Public ReadOnly Property Paused As Boolean
            Get
                Return _paused
            End Get
        End Property

        ''' <summary>True while a job is being spoken or waits in the queue.</summary>
        Public ReadOnly Property Busy As Boolean
            Get
                SyncLock _lock
                    Return _current IsNot Nothing OrElse _queue.Count > 0
                End SyncLock
            End Get
        End Property

        ''' <summary>Queues a text with the current voice, format and output; the worker thread speaks the queue in order.</summary>
        Public Function Enqueue(text As String, isSsml As Boolean, tag As Object) As EspeakJob
            Dim j As New EspeakJob(If(text, ""), isSsml, tag) With {.Voice = Voice, .Hz = Hz, .Bits = Bits, .Channels = Channels, .Output = Output, .ToDevice = ToDevice}
            SyncLock _lock
                _queue.Enqueue(j)
                If _worker Is Nothing Then
                    _worker = New Thread(AddressOf Work) With {.IsBackground = True}
                    _worker.Start()
                End If
            End SyncLock
            Return j
        End Function

        Public Sub Pause()
            _paused = True
        End Sub

        Public Sub [Resume]()
            _paused = False
        End Sub

        ''' <summary>Cancels one job: a queued one is skipped, a running one stops and its programs are killed.</summary>
        Public Sub Cancel(j As EspeakJob)
            If j Is Nothing Then Return
            j.Cancelled = True
            Try
                Dim p = j.Proc
                If p IsNot Nothing AndAlso Not p.HasExited Then p.Kill()
            Catch ex As Exception
            End Try
        End Sub

        Public Sub CancelAll()
            SyncLock _lock
                For Each j In _queue
                    Cancel(j)
                Next
                Cancel(_current)
            End SyncLock
        End Sub

        Private Sub Work()
            Do
                Dim j As EspeakJob
                SyncLock _lock
                    If _queue.Count = 0 OrElse _disposed Then
                        _worker = Nothing
                        Exit Do
                    End If
                    j = _queue.Dequeue()
                    _current = j
                End SyncLock
                Dim written As Long = 0
                Try
                    If Not j.Cancelled Then written = Run(j)
                Catch ex As Exception
                    If Not j.Cancelled Then j.Error = ex
                End Try
                SyncLock _lock
                    _current = Nothing
                End SyncLock
                j.Finish()
                If Not _disposed Then RaiseEvent Finished(j, written)
            Loop
        End Sub

        ''' <summary>Synthesizes the whole text, then writes it out in slices, raising Word as each word's share of the audio is reached.</summary>
        Private Function Run(j As EspeakJob) As Long
            Dim args = "--stdout --stdin" & If(j.IsSsml, " -m", "") & If(j.Voice Is Nothing, "", " -v " & j.Voice.Language)
            Dim wav = RunTool(j, "espeak-ng", args, Text.Encoding.UTF8.GetBytes(j.Text))
            If j.Cancelled Then Return 0
            Dim rawFmt = " -r " & j.Hz & " -e " & If(j.Bits = 8, "unsigned", "signed") & " -b " & j.Bits & " -c " & j.Channels
            ' Text with nothing to say gives no WAV at all.
            Dim pcm = If(wav.Length = 0, wav, RunTool(j, "sox", "-V1 -t wav - -t raw" & rawFmt & " -", wav))
            If j.Cancelled Then Return 0

            Dim output = j.Output
            Dim player As Process = Nothing
            Dim paced As Boolean = False
            If j.ToDevice Then
                ' The default audio device: sox plays the raw PCM; without a device the slices are paced as if played.
                Try
                    player = Process.Start(New ProcessStartInfo("sox", "-V1 -t raw" & rawFmt & " - -d") With {.UseShellExecute = False, .RedirectStandardInput = True})
                    j.Proc = player
                    Dim sink = player.StandardInput.BaseStream
                    output = Sub(b, o, n) sink.Write(b, o, n)
                Catch ex As Exception
                    paced = True
                End Try
            End If
            Dim frame = j.Channels * j.Bits \ 8
            Dim bytesPerSecond = j.Hz * frame
            Dim pos As Long = 0
            Dim words = FindWords(j.Text, j.IsSsml)
            For Each w In words
                WriteUpTo(j, pcm, pos, CLng(Math.Floor(pcm.Length * w.Item3 / frame)) * frame, output, paced, bytesPerSecond)
                If j.Cancelled Then Exit For
                If Not _disposed Then RaiseEvent Word(j, w.Item1, w.Item2, pos, TimeSpan.FromSeconds(pos / bytesPerSecond))
            Next
            WriteUpTo(j, pcm, pos, pcm.Length, output, paced, bytesPerSecond)
            If player IsNot Nothing Then
                Try
                    player.StandardInput.Close()
                Catch ex As Exception
                End Try
                player.WaitForExit()
                player.Dispose()
                j.Proc = Nothing
            End If
            Return pos
        End Function

        Private Sub WriteUpTo(j As EspeakJob, pcm As Byte(), ByRef pos As Long, target As Long, ByRef output As Action(Of Byte(), Integer, Integer), ByRef paced As Boolean, bytesPerSecond As Integer)
            Const Slice As Integer = 4096
            While pos < target AndAlso Not j.Cancelled
                While _paused AndAlso Not j.Cancelled
                    Thread.Sleep(50)
                End While
                If j.Cancelled Then Exit While
                Dim n = CInt(Math.Min(Slice, target - pos))
                If output IsNot Nothing Then
                    Try
                        output(pcm, CInt(pos), n)
                    Catch ex As IOException When j.ToDevice
                        ' The player found no device and quit: go on at the pace of playback.
                        output = Nothing
                        paced = True
                    End Try
                End If
                If paced Then Thread.Sleep(CInt(n * 1000L \ bytesPerSecond))
                pos += n
            End While
        End Sub

        ''' <summary>Runs a program with input on stdin and returns its stdout; Cancel kills it.</summary>
        Private Shared Function RunTool(j As EspeakJob, exe As String, args As String, input As Byte()) As Byte()
            Using p = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
                j.Proc = p
                If j.Cancelled Then p.Kill()
                Dim feeder As New Thread(Sub()
                                             Try
                                                 p.StandardInput.BaseStream.Write(input, 0, input.Length)
                                                 p.StandardInput.Close()
                                             Catch ex As Exception
                                             End Try
                                         End Sub) With {.IsBackground = True}
                feeder.Start()
                Dim ms As New MemoryStream
                p.StandardOutput.BaseStream.CopyTo(ms)
                p.WaitForExit()
                j.Proc = Nothing
                If Not j.Cancelled AndAlso p.ExitCode <> 0 Then Throw New InvalidOperationException(exe & " " & args & " exited with code " & p.ExitCode)
                Return ms.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' The spoken words of a text: (character position, length, share of the spoken characters
        ''' before the word). A word is a run of non-blank characters trimmed to its first and last
        ''' letter or digit; in SSML only the text between tags counts.
        ''' </summary>
        Public Shared Function FindWords(text As String, isSsml As Boolean) As List(Of Tuple(Of Integer, Integer, Double))
            Dim found As New List(Of Tuple(Of Integer, Integer, Integer))
            Dim spoken As Integer = 0
            Dim inTag As Boolean = False
            Dim first As Integer = -1, last As Integer = -1, firstSpoken As Integer = 0
            For i = 0 To text.Length
                Dim c = If(i < text.Length, text(i), " "c)
                Dim isText = True
                If isSsml AndAlso c = "<"c Then inTag = True
                If inTag Then
                    isText = False
                    If c = ">"c Then inTag = False
                End If
                If isText AndAlso Not Char.IsWhiteSpace(c) Then
                    If Char.IsLetterOrDigit(c) Then
                        If first < 0 Then
                            first = i
                            firstSpoken = spoken
                        End If
                        last = i
                    End If
                ElseIf Char.IsWhiteSpace(c) OrElse Not isText Then
                    If first >= 0 Then found.Add(Tuple.Create(first, last - first + 1, firstSpoken))
                    first = -1
                End If
                If isText AndAlso i < text.Length Then spoken += 1
            Next
            Return found.Select(Function(w) Tuple.Create(w.Item1, w.Item2, If(spoken = 0, 0.0, w.Item3 / spoken))).ToList()
        End Function

        ''' <summary>Stops all speech at once and raises no more events.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _disposed = True
            _paused = False
            CancelAll()
        End Sub
    End Class
End Namespace
