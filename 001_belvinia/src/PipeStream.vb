' A write-only Stream that feeds every written block into a child process's standard input.
' Optionally, a background thread copies the process's stdout into OutStream, and another reads
' all of stderr and raises it as one event, marshalled through SyncObj when that is set.
' UpdateProc only queues a restart with new arguments; the next Write performs it before writing
' its own block. ByPass sends writes straight to OutStream instead. Close ends the input, waits a
' bounded time for both reader threads, then waits for the process to exit.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.IO
Imports System.Diagnostics
Imports System

Namespace belvinia
Partial Friend Class PipeStream
    Inherits stream
    ''' <summary>
    ''' Counts bytes passed to Write, including those whose pipe write failed or came after the
    ''' process exited. It stops growing once isClosed or derp makes Write return early. Length and
    ''' Position both report it.
    ''' </summary>
    Private _lenght As Long
    ''' <summary>
    ''' Buffer size used by RedirectOutput's CopyTo; the constructor overwrites the initial value.
    ''' </summary>
    Private BUFF_SIZE As Integer = 16384
    Private _Process As New Process()
    Private _outThread, _errThread As Thread
    Private _output As stream
    ''' <summary>
    ''' showerr means stderr is redirected and read on _errThread. OE means an OutStream was given,
    ''' so stdout is redirected and copied on _outThread.
    ''' </summary>
    Private showerr, OE As Boolean
    Public Event stderr(ByVal msg As String)
    ''' <summary>
    ''' _upd and _newparam are set by UpdateProc and consumed by the next Write.
    ''' </summary>
    Private _upd As Boolean
    Private _newparam As String
    Friend BoostThread As Boolean = False
    ''' <summary>
    ''' Set the first time Write finds the process exited, so WriteError is raised once and every
    ''' later Write is dropped.
    ''' </summary>
    Private derp As Boolean
    Public Event WriteError()
    Private _bypass As Boolean = False
    ''' <summary>
    ''' Set only inside the ByPass setter; Write spins on it in 10 ms sleeps.
    ''' </summary>
    Private Pause As Boolean
    ''' <summary>
    ''' When set and called from another thread, the stderr event is raised on this control's UI
    ''' thread.
    ''' </summary>
    Friend SyncObj As Control
    Private _errbuf As New System.Text.StringBuilder
    Private isClosed As Boolean
#Region "PROPERTIES"
    ''' <summary>
    ''' The stream is write-only and unseekable: Read and Seek return 0, Flush and SetLength do
    ''' nothing, and setting Position is ignored.
    ''' </summary>
    Public Overrides ReadOnly Property CanRead() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property CanSeek() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property CanWrite() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Sub Flush()

    End Sub
    Public Overrides ReadOnly Property Length() As Long
        Get
            Return _lenght
        End Get
    End Property
    Public Overrides Property Position() As Long
        Get
            Return _lenght
        End Get
        Set(ByVal value As Long)

        End Set
    End Property
    Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
        Return 0
    End Function
    Public Overrides Function Seek(ByVal offset As Long, ByVal origin As System.IO.SeekOrigin) As Long
        Return 0
    End Function
    Public Overrides Sub SetLength(ByVal value As Long)

    End Sub
    Public Property OutStream() As stream
        Get
            Return _output
        End Get
        Set(ByVal value As stream)
            _output = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing is restarted here. For example, UpdateProc("-b 2") followed by Write(block) runs upd
    ''' first, so the block goes to the new process started with "-b 2".
    ''' </summary>
    Public Sub UpdateProc(ByVal NewArg As String)
        _newparam = NewArg
        _upd = True
    End Sub
    ''' <summary>
    ''' Runs the program again with the arguments given to UpdateProc: the running one gets the end
    ''' of its input and its output is copied out before the new one starts, with the same
    ''' priority, OutStream and error reading.
    ''' </summary>
    Private Sub upd(ByVal NewArg As String)
        ' Read while the program runs: an exited process refuses PriorityClass.
        Dim prio As ProcessPriorityClass = _Process.PriorityClass
        ' Closing stdin lets the program see end of input and finish, so the stdout copy reaches
        ' end of stream. The joins give up after 60 s and 5 s and abort the threads.
        WriteStream.Close()
        If OE AndAlso Not _outThread.Join(60000) Then _outThread.Abort()
        If showerr AndAlso Not _errThread.Join(5000) Then _errThread.Abort()
        _Process.WaitForExit()
        Dim psi As ProcessStartInfo = _Process.StartInfo
        psi.Arguments = NewArg
        ' A new Process reuses the same StartInfo, keeping file name and redirection flags.
        ' Priority can only be applied after Start, to the running process.
        _Process = New Process With {.StartInfo = psi}
        _Process.Start()
        _Process.PriorityClass = prio
        If showerr Then
            _errThread = New Thread(AddressOf ReadStdErr) With {.Priority = ThreadPriority.BelowNormal, .IsBackground = True}
            _errThread.Start()
        End If
        If OE Then
            _outThread = New Thread(AddressOf RedirectOutput) With {.IsBackground = True}
            _outThread.Start()
        End If
    End Sub
    ''' <summary>
    ''' Always reads the current _Process, so after upd it returns the new process's stdin.
    ''' </summary>
    Private ReadOnly Property WriteStream() As Stream
        Get
            Return _Process.StandardInput.BaseStream
        End Get
    End Property
#End Region
#Region "CTOR"
    ''' <summary>
    ''' For a program that writes its output itself (to a file named in its arguments).
    ''' </summary>
    Public Sub New(ByVal EXEFile As String, ByVal Arguments As String, ByVal ShowStdErr As Boolean, Optional ByVal Prior As Integer = 2)
        ' Passing Nothing as OutStream makes OE false, so stdout is not redirected.
        Me.New(EXEFile, Arguments, Nothing, ShowStdErr, 16384, Prior)
    End Sub
    Public Sub New(ByVal EXEFile As String, ByVal Arguments As String, ByRef OutStream As Stream, Optional ByVal ShowStdErr As Boolean = True, Optional ByVal BufferSize As Integer = 16384, Optional ByVal Prior As Integer = 2)
        BUFF_SIZE = BufferSize
        isClosed = False
        derp = False
        showerr = ShowStdErr
        _output = OutStream
        OE = Not IsNothing(_output)
        With _Process.StartInfo
            .UseShellExecute = False
            .RedirectStandardInput = True
            .RedirectStandardOutput = OE
            .RedirectStandardError = showerr
            .CreateNoWindow = True
            .FileName = EXEFile
            .Arguments = Arguments
        End With
        _Process.Start()
        ' Prior 0 maps to Idle, 1 to BelowNormal, 3 to AboveNormal and 4 to High; 2 (the default)
        ' and any other value give Normal.
        Select Case Prior
            Case 0
                _Process.PriorityClass = ProcessPriorityClass.Idle
            Case 1
                _Process.PriorityClass = ProcessPriorityClass.BelowNormal
            Case 3
                _Process.PriorityClass = ProcessPriorityClass.AboveNormal
            Case 4
                _Process.PriorityClass = ProcessPriorityClass.High
            Case Else
                _Process.PriorityClass = ProcessPriorityClass.Normal
        End Select
        If showerr Then
            _errThread = New Thread(AddressOf ReadStdErr)
            _errThread.Priority = ThreadPriority.BelowNormal
            _errThread.IsBackground = True
            _errThread.Start()
        End If
        If OE Then
            _outThread = New Thread(AddressOf RedirectOutput)
            _outThread.IsBackground = True
            _outThread.Start()
        End If
    End Sub
#End Region
    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
        ' Write proceeds in this order: wait out Pause, check bypass, check closed or dead, raise
        ' thread priority, apply a queued restart, then write to stdin.
        While Pause
            Thread.Sleep(10)
        End While
        ' The bypass check comes before the isClosed check, so bypassed writes still reach
        ' OutStream after Close or Abort.
        If ByPass Then
            OutStream.Write(buffer, offset, count)
            _lenght += count
            Return
        End If
        If isClosed Or derp Then
            Return
        End If
        ' Once BoostThread is set, the writing thread is raised to Highest and never lowered here.
        If BoostThread AndAlso Thread.CurrentThread.Priority <> ThreadPriority.Highest Then Thread.CurrentThread.Priority = ThreadPriority.Highest
        If _upd Then
            upd(_newparam)
            _upd = False
        End If
        If _Process.HasExited Then
            If Not isClosed AndAlso Not derp Then
                derp = True
                ' The event is raised on a new background thread, so a slow handler does not hold
                ' up the writer.
                Dim t As New Thread(Sub() RaiseEvent WriteError())
                t.IsBackground = True
                t.Start()
            End If
        Else
            ' Any exception from the pipe write is discarded, and the count is still added below.
            Try
                WriteStream.Write(buffer, offset, count)
            Catch ex As Exception

            End Try
        End If
        _lenght += count
    End Sub
    Public Property ByPass() As Boolean
        Get
            Return _bypass
        End Get
        Set(ByVal value As Boolean)
            ' Pause holds Write in its wait loop while pending encoder input is flushed and, when
            ' stdout is copied, the program is run again after its output is copied out in full, so
            ' no block is split across the switch and the program is ready when the bypass ends.
            Pause = True
            _bypass = value
            ' Turning bypass off only clears the flag. The flush, and the restart when stdout is
            ' copied, happen only when it is turned on while a process exists.
            If value AndAlso _Process IsNot Nothing Then
                WriteStream.Flush()
                If OE Then
                    upd(_Process.StartInfo.Arguments)
                End If
            End If
            Pause = False
        End Set
    End Property
#Region "INTERNAL IO"
    ''' <summary>
    ''' Runs until the process closes stdout, which normally happens when it exits after stdin is
    ''' closed.
    ''' </summary>
    Private Sub RedirectOutput()
        _Process.StandardOutput.BaseStream.CopyTo(_output, BUFF_SIZE)
    End Sub
    ''' <summary>
    ''' ReadToEnd blocks until stderr closes, so the event fires once per process run. _errbuf is
    ''' never cleared, so after a restart the event and errData include text from earlier runs as
    ''' well.
    ''' </summary>
    Private Sub ReadStdErr()
        _errbuf.Append(_Process.StandardError.ReadToEnd)
        If _errbuf.Length > 0 Then
            If Me.SyncObj Is Nothing OrElse Not Me.SyncObj.InvokeRequired Then
                RaiseEvent stderr(_errbuf.ToString)
            Else
                ' Invoke waits until the UI thread has run the handlers.
                Me.SyncObj.Invoke(Sub() RaiseEvent stderr(_errbuf.ToString))
            End If
        End If
    End Sub
    Public ReadOnly Property errData As String
        Get
            Return _errbuf.ToString
        End Get
    End Property
    ''' <summary>
    ''' Marks the stream closed so Write drops data, aborts live reader threads and kills the
    ''' process without waiting for it. An exception from Kill, such as when the process has already
    ''' exited, is discarded. A later Close then returns at once.
    ''' </summary>
    Public Sub Abort()
        isClosed = True
        If _errThread IsNot Nothing AndAlso _errThread.IsAlive Then _errThread.Abort()
        If _outThread IsNot Nothing AndAlso _outThread.IsAlive Then _outThread.Abort()
        Try
            _Process.Kill()
        Catch ex As Exception

        End Try
    End Sub
#End Region
    Public Overrides Sub Close()
        ' A repeated Close, or Close after Abort, does nothing.
        If isClosed Then Return
        isClosed = True
        ' Stdin is closed first so the program can finish its output before the joins. Output gets
        ' up to 60 s and stderr up to 5 s before their threads are aborted.
        WriteStream.Close()
        If OE Then
            If _outThread.IsAlive AndAlso Not _outThread.Join(60000) Then _outThread.Abort()
        End If
        If showerr Then
            If _errThread.IsAlive AndAlso Not _errThread.Join(5000) Then _errThread.Abort()
        End If
        _Process.WaitForExit()
        isClosed = True
        MyBase.Close()
    End Sub
End Class
End Namespace
