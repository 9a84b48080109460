' Stand-in for the VST host library's core types (namespaces Jacobi.Vst.Core and Jacobi.Vst.Core.Host):
' audio buffers, speaker arrangements and the command interfaces a loaded plug-in answers,
' with only the members 001 calls (VstPlugin, kbAudioVST, kbAudioVSTmixer, frmVST).

Namespace Jacobi.Vst.Core

    ''' <summary>One channel of float samples.</summary>
    Public Class VstAudioBuffer
        Private ReadOnly data() As Single

        Friend Sub New(sampleCount As Integer)
            ReDim data(Math.Max(sampleCount, 0) - 1)
        End Sub

        Public ReadOnly Property SampleCount As Integer
            Get
                Return data.Length
            End Get
        End Property

        Default Public Property Item(index As Integer) As Single
            Get
                Return data(index)
            End Get
            Set(value As Single)
                data(index) = value
            End Set
        End Property
    End Class

    Public Enum VstSpeakerArrangementType
        SpeakerArrMono
        SpeakerArrStereo
    End Enum

    Public Enum VstSpeakerTypes
        SpeakerM
        SpeakerL
        SpeakerR
    End Enum

    Public Class VstSpeakerProperties
        Public Property SpeakerType As VstSpeakerTypes
    End Class

    Public Class VstSpeakerArrangement
        Public Property Type As VstSpeakerArrangementType
        Public Property Speakers As VstSpeakerProperties()
    End Class

    Public Interface IVstPluginCommandsBase
        Sub ProcessReplacing(inputs As VstAudioBuffer(), outputs As VstAudioBuffer())
        Function GetParameter(index As Integer) As Single
        Sub SetParameter(index As Integer, value As Single)
    End Interface

    Public Interface IVstPluginCommands10
        Inherits IVstPluginCommandsBase
        Sub Open()
        Sub Close()
        Sub SetProgram(programNumber As Integer)
        Function GetParameterName(index As Integer) As String
        Sub SetSampleRate(sampleRate As Single)
        Sub SetBlockSize(blockSize As Integer)
        Sub MainsChanged(onoff As Boolean)
        Function EditorGetRect(ByRef rect As Rectangle) As Boolean
        Function EditorOpen(hWnd As IntPtr) As Boolean
        Sub EditorClose()
        Function GetChunk(isPreset As Boolean) As Byte()
        Function SetChunk(data As Byte(), isPreset As Boolean) As Integer
    End Interface

    Public Interface IVstPluginCommands20
        Inherits IVstPluginCommands10
        Function GetProgramNameIndexed(index As Integer) As String
        Function SetSpeakerArrangement(saInput As VstSpeakerArrangement, saOutput As VstSpeakerArrangement) As Boolean
        Function GetEffectName() As String
    End Interface

    Public Interface IVstPluginCommands21
        Inherits IVstPluginCommands20
        Function BeginSetProgram() As Boolean
        Function EndSetProgram() As Boolean
    End Interface

    Public Interface IVstPluginCommands23
        Inherits IVstPluginCommands21
        Function StartProcess() As Integer
        Function StopProcess() As Integer
    End Interface

    ''' <summary>What a host context hands out as PluginCommandStub.</summary>
    Public Interface IVstPluginCommandStub
        Inherits IVstPluginCommands23
    End Interface

End Namespace

Namespace Jacobi.Vst.Core.Host

    ''' <summary>
    ''' Calls from a plug-in back to its host. The stand-in plug-in asks through SizeWindow for its
    ''' editor size when its editor is opened again into a panel of another size.
    ''' </summary>
    Public Interface IVstHostCommandStub
        Function SizeWindow(width As Integer, height As Integer) As Boolean
    End Interface

End Namespace
