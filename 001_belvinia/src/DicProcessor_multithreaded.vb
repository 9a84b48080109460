' Converts each text block of a kbProject into marked-up text on background threads and can run a
' dictionary pass over the result on several worker threads. DictMT resets the run state and
' starts one low-priority thread running ProcessProj, then returns at once. ProcessProj builds
' each block's TextD, and when dictionary processing is on it joins all blocks, cuts the joined
' text into chunks and hands each chunk to a ProcessBlock worker. ProcessProj then splits the text
' back into blocks and restores the Latin runs it set aside. Progress and completion events are
' raised on SyncObj's thread when one is given, and Cancel aborts every thread.
Imports System.Threading
Imports System.Text.RegularExpressions

Namespace belvinia
Friend Class DicProcessor_multithreaded
    Implements IDisposable
    Friend Event UpdateProgress()
    Friend Event ProcessComplete()
    Friend ProgSync As Boolean
    Private Sub RaiseProgress()
        ' ProgSync is cleared only by DictMT, Cancel or a handler (it is Friend), so each run
        ' raises UpdateProgress once unless a handler clears it.
        If ProgSync = True Then Exit Sub
        ProgSync = True
        ' With no control, or when already on its thread, the event is raised directly; otherwise
        ' Invoke blocks the worker until the handler has run on the control's thread.
        If SyncObj Is Nothing OrElse SyncObj.InvokeRequired = False Then
            RaiseEvent UpdateProgress()
        Else
            SyncObj.Invoke(Sub()
                               RaiseEvent UpdateProgress()
                           End Sub)
        End If

    End Sub
    Private Sub RaiseComplete()
        If SyncObj Is Nothing OrElse SyncObj.InvokeRequired = False Then
            RaiseEvent ProcessComplete()
        Else
            SyncObj.Invoke(Sub()
                               RaiseEvent ProcessComplete()
                           End Sub)
        End If
    End Sub
    Private THREAD_COUNT As Integer = 2
    Private DicPr As DicProcessor
    ''' <summary>
    ''' One flag per worker slot: the dispatch loop sets it before starting a thread, and
    ''' ProcessBlock clears it when that thread's chunk is done.
    ''' </summary>
    Private DicBusy() As Boolean
    Private tBlockIndex() As Integer

    Private dicThreads() As Thread

    Private proj As New kbProject
    ''' <summary>
    ''' Index of the next chunk in pbuff to hand to a worker.
    ''' </summary>
    Private cb As Integer = 0
    ''' <summary>
    ''' cLen counts finished characters and gLen the total, e.g. 2500 of 10000 gives Progress 25.
    ''' </summary>
    Private cLen As Integer
    Private gLen As Integer

    Private ProjTag As String
    Private AllIsDone As Boolean
    Private Canceled As Boolean = False
    Friend free As Boolean = True
    Friend ProcessLen As Long = 0
    Private WatchThread As Thread

    Public ReadOnly Property Tag As String
        Get
            Return ProjTag
        End Get
    End Property
    Public ReadOnly Property GetThreads As Integer
        Get
            Return THREAD_COUNT
        End Get
    End Property
    Public ReadOnly Property Progress As Integer
        Get
            Return CInt((cLen / gLen) * 100)
        End Get
    End Property
    Public ReadOnly Property Done As Boolean
        Get
            Return AllIsDone
        End Get
    End Property

    Public ReadOnly Property Result As kbProject
        Get
            Return proj
        End Get
    End Property
    Friend Sub Cancel()
        Canceled = True
        ProgSync = False
        ' Setting Canceled makes the dispatch loop in ProcessProj stop at its next check; the Try
        ' below absorbs a DicPr that is already Nothing.
        If WatchThread IsNot Nothing AndAlso WatchThread.IsAlive = True Then WatchThread.Abort()
        For i = 0 To THREAD_COUNT - 1
            Try
                If dicThreads(i) IsNot Nothing AndAlso dicThreads(i).IsAlive = True Then
                    dicThreads(i).Abort()
                End If
            Catch ex As Exception
            End Try
        Next
        Try
            DicPr.Dispose()
            DicPr = Nothing
            GC.Collect()
        Catch ex As Exception

        End Try
    End Sub
    Friend Sub DictMT(ByVal pj As kbProject, ByVal pTag As String)
        AllIsDone = False
        Canceled = False
        ProgSync = False
        proj = pj
        ProjTag = pTag
        cLen = 0
        gLen = 0
        For i = 0 To proj.Blocks.Count - 1
            gLen += proj.Blocks(i).Size
        Next
        cb = 0

        THREAD_COUNT = kbs.Settings.TextThreads
        ' A setting outside 1 to 8 falls back to the core count, and the count never exceeds the
        ' number of blocks, e.g. 6 threads with 3 blocks gives 3.
        If THREAD_COUNT <= 0 Or THREAD_COUNT > 8 Then THREAD_COUNT = modMisc.CoreCount
        If THREAD_COUNT > pj.Blocks.Count Then THREAD_COUNT = pj.Blocks.Count
        ' Clamped to 0 to 4, the numeric range of ThreadPriority, because the value is later
        ' assigned to Thread.Priority.
        If kbs.Settings.PriorityText > 4 Then kbs.Settings.PriorityText = 4
        If kbs.Settings.PriorityText < 0 Then kbs.Settings.PriorityText = 0

        ReDim dicThreads(THREAD_COUNT - 1)
        ReDim DicBusy(THREAD_COUNT - 1)
        ReDim tBlockIndex(THREAD_COUNT - 1)

        WatchThread = New Thread(AddressOf ProcessProj)
        WatchThread.Name = "DicProcessorMain"
        WatchThread.IsBackground = True
        WatchThread.Priority = Threading.ThreadPriority.Lowest
        WatchThread.Start()
    End Sub
    Private Sub ProcessProj()
        Dim latStack As New Queue(Of String)
        Dim repchar As Char = ChrW(&HFFFC)
        For Each b In proj.Blocks
            b.TextD = b.Text
            b.Status = 0
            ' Roman numerals are rewritten first, only when both dictNum and DictNumR hold, so
            ' DictNumeric then sees the converted text.
            If proj.Stat.dictNum And proj.Stat.DictNumR Then b.TextD = RepRoman(b.TextD)
            If proj.Stat.dictNum Then b.TextD = DictNumeric(b.TextD)
            If proj.Stat.BiLang = True Then
                ' Matches ASCII letters plus everything up to the next Cyrillic letter. In "Привет
                ' Hello, world! Как" the run "Hello, world! " becomes one U+FFFC placeholder,
                ' queued in document order.
                Dim rp As String = "[A-Za-z]+[^А-Яа-яЁё]*"
                b.TextD = ForEachRegex(b.TextD, rp, Function(s As String) As Char
                                                        latStack.Enqueue(s)
                                                        Return repchar
                                                    End Function, RegexOptions.None)
            End If

            If proj.Stat.dialAnFlag = True Then
                b.TextD = DialogAn(b.TextD)
            Else
                b.TextD = "<speak-narration>" & XMLTextToEntity(b.TextD) & "</speak-narration>"
            End If
            ' "{emph 2}" becomes <emph type="2">, and "{/emph}" its closing tag.
            b.TextD = Regex.Replace(b.TextD, "{emph (\d)}", "<emph type=""$1"">", RegexOptions.IgnoreCase)
            b.TextD = Regex.Replace(b.TextD, "{/emph}", "</emph>", RegexOptions.IgnoreCase)
        Next

        If proj.Stat.dictFlag = True Then
            DicPr = New DicProcessor
            DicPr.AllowNumeric = proj.Stat.dictNum
            DicPr.RepMode = 1
            DicPr.LoadMDic("", "", "")
            ProcessLen = 0
            pbuff = New List(Of String)
            Dim pb As New System.Text.StringBuilder
            Dim pbmax As Integer = kbs.Settings.DicProcessBufferSize
            Dim boff As Integer = proj.Blocks.TextLength
            ' Shrinks chunks for short texts so each thread gets work, with a floor of 1000.
            ' Buffer 50000, four threads and 80000 characters gives 20000; 1500 characters gives
            ' 750, raised to 1000.
            If boff < pbmax * kbs.Settings.TextThreads Then pbmax = CInt(boff / Math.Max(2, kbs.Settings.TextThreads))
            If pbmax < 1000 Then pbmax = 1000
            For Each b In proj.Blocks
                pb.Append(b.TextD)
                ' The marker lets the joined text be split back into exactly one piece per block
                ' once the chunks are rejoined.
                pb.Append("<blockbreak />")
            Next
            ' gLen switches to the joined length so that it counts the same characters that
            ' workers add to cLen.
            gLen = pb.Length
            Dim burg() As String = Split(pb.ToString, vbCrLf)
            pb.Clear()
            For i = 0 To burg.Length - 1
                pb.Append(burg(i) & vbCrLf)
                ' Chunks end only at line breaks and close once past pbmax, so a chunk can exceed
                ' pbmax by up to one line.
                If pb.Length > pbmax Then
                    pbuff.Add(pb.ToString)
                    pb.Clear()
                End If
            Next
            If pb.Length > 0 Then pbuff.Add(pb.ToString)

            Dim dicbusymark As Boolean = True
            cb = 0
            ' Each pass gives every free slot the next chunk and repeats while any slot is busy.
            ' Several completions that arrive as one AutoResetEvent signal are still seen, because
            ' the next pass checks every slot.
            While dicbusymark = True
                dicbusymark = False
                If Canceled = True Then Exit While
                For idc = 0 To THREAD_COUNT - 1

                    If DicBusy(idc) = True Then
                        dicbusymark = True
                    Else
                        If cb < pbuff.Count Then
                            dicThreads(idc) = New Thread(AddressOf ProcessBlock)
                            dicThreads(idc).Priority = kbs.Settings.PriorityText
                            dicThreads(idc).IsBackground = True
                            dicThreads(idc).Name = "DicProcessor" & idc
                            DicBusy(idc) = True
                            ' The chunk index and the slot index travel together as the thread's
                            ' start argument.
                            Dim tbm() As Integer = {cb, idc}

                            dicThreads(idc).Start(tbm)
                            cb += 1
                            dicbusymark = True
                        End If
                    End If
                Next
                If dicbusymark = True Then BlockProcessed.WaitOne()
            End While
            For c = 0 To THREAD_COUNT - 1
                If dicThreads(c) IsNot Nothing AndAlso dicThreads(c).IsAlive = True Then dicThreads(c).Abort()
            Next
            pb.Clear()
            For p = 0 To pbuff.Count - 1
                pb.Append(pbuff(p))
            Next
            ' Piece pp goes back to block pp.
            burg = Split(pb.ToString, "<blockbreak />")
            For pp = 0 To proj.Blocks.Count - 1
                proj.Blocks(pp).TextD = burg(pp)
            Next
            burg = Nothing
            pbuff.Clear()
            pbuff = Nothing
            DicPr.Dispose()
            DicPr = Nothing
        End If
        If proj.Stat.BiLang = True Then
            For Each r In proj.Blocks
                ' Each gap between pieces takes the next queued Latin run, escaped inside <lat>,
                ' e.g. "A", U+FFFC, "B" becomes A<lat>run</lat>B.
                Dim br() As String = Split(r.TextD, repchar)
                If br.Length > 0 Then
                    Dim t As New System.Text.StringBuilder

                    For i = 0 To br.Length - 1
                        t.Append(br(i))
                        If i < br.Length - 1 Then t.Append("<lat>" & XMLTextToEntity(latStack.Dequeue) & "</lat>")
                    Next
                    r.TextD = t.ToString
                End If
            Next
        End If
        GC.Collect()
        AllIsDone = True
        proj.Stat.Ready = True
        RaiseComplete()

    End Sub
    ''' <summary>
    ''' Each worker owns one pbuff index and rewrites it in place. ProcessLen adds the marked
    ''' length, while cLen adds the chunk's original length to match gLen.
    ''' </summary>
    Private Sub ProcessBlock(ByVal btIndex() As Integer)
        Dim idx As Integer = btIndex(0)
        Dim dx As Integer = btIndex(1)
        Dim bblock As Integer = pbuff(idx).Length
        Dim pb As String = DicFunctions.tag2mark(pbuff(idx))
        Interlocked.Add(ProcessLen, CLng(pb.Length))
        pb = DicPr.Dict(pb)
        pbuff(idx) = DicFunctions.mark2tag(pb)

        Interlocked.Add(cLen, bblock)
        ' The slot is freed before the event is set, so the woken dispatcher already sees it as
        ' free.
        DicBusy(dx) = False
        RaiseProgress()
        BlockProcessed.Set()
    End Sub

    Private BlockProcessed As New AutoResetEvent(False)
    Private pbuff As List(Of String)

    Private SyncObj As Control
    ''' <summary>
    ''' Regex.CacheSize is static, so setting it to zero turns off the regex cache for the whole
    ''' process.
    ''' </summary>
    Friend Sub New(ByRef SyncObject As Control)
        SyncObj = SyncObject

        THREAD_COUNT = kbs.Settings.TextThreads
        If THREAD_COUNT <= 0 Or THREAD_COUNT > 8 Then THREAD_COUNT = modMisc.CoreCount
        System.Text.RegularExpressions.Regex.CacheSize = 0
    End Sub
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the first Dispose call with disposing set runs Cancel.
        If Me.disposedValue = False Then
            If disposing Then
                Cancel()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

End Class
End Namespace
