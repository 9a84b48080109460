' Streams raw audio through an external sox.exe. Written bytes go to the process's standard input.
' A background pump thread reads standard output and forwards it through the base Write to
' OutStream. NewSox replaces the process when SoxFX changes or Bypass is turned off. The _upd flag
' and _lock keep writers away while a restart is in progress. OutputFormat is derived by parsing
' rate and channels out of the effect string. No process starts until Start sets Ready, either
' directly or through AutoStart.
Imports System.Diagnostics
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Threading

Namespace belvinia
  Friend Class kbAudioSoX : Inherits kbAudioModule
    ''' <summary>
    ''' _upd is True while NewSox replaces the process, and Write waits on it. Ready gates NewSox
    ''' until Start runs.
    ''' </summary>
    Dim _err As String, sox As Process, pump As Thread, SoxPriorityClass As ProcessPriorityClass, _upd As Boolean = False, _
        BuffSize As Integer = 2048, PumpBuffSize As Integer = 4096, Ready As Boolean = False, _
      _soxfx As String = "", FloatOut As Boolean = False
    Private ReadOnly _lock As New Object()

    Public Shared ReadOnly Property SoxEXE As String
      Get
        ' sox.exe is expected in a SoX folder under the application's startup directory.
        Return Path.Combine(Application.StartupPath, "SoX\sox.exe")
      End Get
    End Property

    Public Shared Function FormatArguments(ByVal FMT As kbTextToSpeech.kbTTSFMT) As String
      ' For example, 22050 Hz, 1 channel and 16 bits give "-r 22050 -c 1 -b 16 -e signed-integer".
      ' 32 bits is always treated as floating point.
      Return String.Format("-r {0} -c {1} -b {2} -e {3}", FMT.Hz, FMT.Ch, FMT.Bt, If(FMT.Bt = 32, "floating-point", "signed-integer"))
    End Function

    Friend Overrides Property Bypass As Boolean
      Get
        Return MyBase.Bypass
      End Get
      Set(ByVal value As Boolean)
        If Not value Then
          If sox Is Nothing Then NewSox()
        End If
        MyBase.Bypass = value
      End Set
    End Property

    Friend Overrides Property OutputFormat As kbTextToSpeech.kbTTSFMT
      Get
        Dim res As kbTextToSpeech.kbTTSFMT = Me.InputFormat.Clone()
        ' Takes the digits after "rate ", optionally past one option such as "-v ". For example,
        ' "rate -v 44100" gives 44100. The channels pattern reads a single digit.
        Dim m As Match = Regex.Match(Me.SoxFX, "(?<=rate\ (-[A-z]\ )?)\d+", RegexOptions.IgnoreCase)
        If m.Success Then res.Hz = CInt(m.Value)
        m = Regex.Match(Me.SoxFX, "(?<=channels\ )\d", RegexOptions.IgnoreCase)
        If m.Success Then res.Ch = CInt(m.Value)
        ' The bit depth depends only on FloatOut and ignores the input depth.
        If FloatOut Then res.Bt = 32 Else res.Bt = 16
        Return res
      End Get
      Set(ByVal value As kbTextToSpeech.kbTTSFMT)
      End Set
    End Property


    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
      ' After the process exits, its error output is read and shown once. Once _err holds text,
      ' later writes do nothing and their data is dropped.
      If sox IsNot Nothing AndAlso sox.HasExited Then
        If String.IsNullOrEmpty(_err) Then
          _err = sox.StandardError.ReadToEnd()
          MessageBox.Show(_err, "SoX", MessageBoxButtons.OK, MessageBoxIcon.Error)
          Return
        End If
      Else
        If Me.Bypass Then
          ' Entering bypass closes standard input so sox finishes. It waits for the process and
          ' joins the pump, so the remaining output is forwarded before the unprocessed input.
          If sox IsNot Nothing Then
            sox.StandardInput.Close()
            sox.WaitForExit()
            If pump IsNot Nothing Then If pump.IsAlive Then pump.Join()
            sox.Dispose()
            sox = Nothing
          End If
          MyBase.Write(buffer, offset, count)
        Else
          ' Waits while NewSox swaps processes.
          While _upd
            Thread.Sleep(10)
          End While
          SyncLock _lock
            If sox Is Nothing Then NewSox()
            sox.StandardInput.BaseStream.Write(buffer, offset, count)
          End SyncLock
          Position += count
        End If
      End If
    End Sub

    Private Sub PumpOutput()
      Dim buf(PumpBuffSize - 1) As Byte, len As Integer
      Do
        ' Read blocks until sox produces output and returns 0 when sox closes standard output,
        ' which ends the thread. MyBase.Write is used so the output is not fed back into sox.
        len = sox.StandardOutput.BaseStream.Read(buf, 0, PumpBuffSize)
        If len <= 0 Then Exit Do
        MyBase.Write(buf, 0, len)
      Loop

    End Sub

    Public Sub New(ByVal soxFX As String, ByVal InputFMT As kbTextToSpeech.kbTTSFMT, Optional ByVal BufferSize As Integer = 2048, Optional ByVal PumpBuffSize As Integer = 4096,
                    Optional ByVal FloatOUT As Boolean = False, Optional ByVal AutoStart As Boolean = True, Optional ByVal Prior As Integer = 2)

      ' Values 0 to 4 map from Idle to High. Any other value, including the default 2, gives
      ' Normal.
      Select Case Prior
        Case 0
          Me.SoxPriorityClass = ProcessPriorityClass.Idle
        Case 1
          Me.SoxPriorityClass = ProcessPriorityClass.BelowNormal
        Case 3
          Me.SoxPriorityClass = ProcessPriorityClass.AboveNormal
        Case 4
          Me.SoxPriorityClass = ProcessPriorityClass.High
        Case Else
          Me.SoxPriorityClass = ProcessPriorityClass.Normal
      End Select

      Me.BuffSize = BufferSize : Me.PumpBuffSize = PumpBuffSize : Me.FloatOut = FloatOUT
      Me.InputFormat = InputFMT
      ' Setting SoxFX calls NewSox, but Ready is still False here, so the first process starts
      ' only in Start.
      Me.SoxFX = soxFX
      If AutoStart Then Start()
    End Sub

    Public Sub Start()
      Ready = True
      NewSox()
    End Sub

    Private Sub NewSox()
      If Not Ready Then Return
      If Me.InputFormat Is Nothing Then Return
      ' A restart already in progress makes this call a no-op.
      If _upd Then Return
      'The buffer is too small for sox to detect stream format. We need to forse it.
      _upd = True
      ' The old process is drained first: its standard input is closed, it is awaited, and its
      ' pump is joined so trailing output arrives before the new process starts.
      If sox IsNot Nothing Then
        If Not sox.HasExited Then
          sox.StandardInput.Close()
          sox.WaitForExit()
        End If
        If pump IsNot Nothing Then If pump.IsAlive Then pump.Join()
        sox.Dispose()
      End If
      If Me.Bypass Then
        sox = Nothing
        _upd = False
        Return
      End If

      Dim soxproc As New Process(), psi As ProcessStartInfo = soxproc.StartInfo
      psi.FileName = SoxEXE
      ' Raw streams carry no header, so the input format is spelled out. For example, 2048, mono
      ' 22050 Hz 16-bit and "rate 44100" give "-q --buffer 2048 --ignore-length -r 22050 -c 1 -b
      ' 16 -e signed-integer -t raw - -t raw - rate 44100".
      psi.Arguments = "-q --buffer " & BuffSize & " --ignore-length " & FormatArguments(Me.InputFormat) & " -t raw - -t raw" & IIf(FloatOut, " -b 32 -e floating-point", "") & " - " & Me.SoxFX
      psi.CreateNoWindow = True
      psi.UseShellExecute = False
      psi.RedirectStandardInput = True
      psi.RedirectStandardOutput = True
      psi.RedirectStandardError = True
      soxproc.Start()
      ' The priority can only be set once the process is running.
      soxproc.PriorityClass = SoxPriorityClass

      Me.sox = soxproc
      pump = New Thread(AddressOf PumpOutput)
      pump.IsBackground = True
      pump.Start()
      _upd = False
    End Sub

    Property SoxFX() As String
      Get
        Return _soxfx
      End Get
      Set(ByVal value As String)
        ' An unchanged effect string does not restart the process.
        If _soxfx = value Then Return
        _soxfx = value
        ' Takes the same lock as Write, so a restart cannot overlap a write to standard input.
        SyncLock _lock
          Me.NewSox()
        End SyncLock
      End Set
    End Property

    Public Overrides Sub Close()
      If sox IsNot Nothing Then
        If Not sox.HasExited Then
          ' Closing standard input lets sox flush and exit. Joining the pump ensures all of its
          ' output is forwarded before the base Close.
          sox.StandardInput.BaseStream.Close()
          sox.WaitForExit()
          sox.StandardOutput.BaseStream.Flush()
        End If
        If pump IsNot Nothing Then If pump.IsAlive Then pump.Join()
        sox.Dispose()
        sox = Nothing
      End If
      MyBase.Close()
    End Sub


  End Class
End Namespace
