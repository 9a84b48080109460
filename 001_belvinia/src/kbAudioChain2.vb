' Routes written audio through a SoX process and then a VST plugin to this module's OutStream.
' Write forwards to ChainInput, so Initialize must run before the first Write. OutStream must be
' set before Initialize, because its value is copied at that point.
Namespace belvinia
  Class kbAudioChain2 : Inherits kbAudioModule
    Private _eSoxVoice As Boolean
    Dim ChainInput As kbAudioModule
    Public SoxVoice As kbAudioSoX, VSTVoice As kbAudioVST, Player As kbSoxAudioSourceCrossfade, SoxPlayer As kbAudioSoX, VSTplayer As kbAudioVST

    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
      Me.ChainInput.Write(buffer, offset, count)
    End Sub


    Public Sub New(ByVal infmt As kbTextToSpeech.kbTTSFMT)
      Me.InputFormat = infmt
    End Sub

    Friend Property eSoxVoice() As Boolean
      Get
        Return _eSoxVoice
      End Get
      Set(ByVal value As Boolean)
        _eSoxVoice = value
      End Set
    End Property

    Friend Sub Initialize()
      SoxVoice = New kbAudioSoX("", Me.InputFormat, BufferSize:=2048, PumpBuffSize:=4096, FloatOUT:=False, AutoStart:=True, Prior:=2)
      ChainInput = SoxVoice
      VSTVoice = New kbAudioVST()
      ' The VST input format comes from the SoX output. With an empty effect string and FloatOUT
      ' False, that is the input rate and channels at 16 bits.
      VSTVoice.InputFormat = Me.SoxVoice.OutputFormat
      VSTVoice.LoadPlugin("d:\audio\Vstplugins\iZotope\Ozone 4\x86\iZotope Ozone 4.dll")
      SoxVoice.OutStream = VSTVoice
      ' The OutStream value is copied once, so later changes to this chain's OutStream do not
      ' reach VSTVoice.
      VSTVoice.OutStream = Me.OutStream
    End Sub
  End Class
End Namespace
