' Stand-in for the VST host library's interop layer (namespace Jacobi.Vst.Interop.Host): plug-in
' context, plug-in info and buffer manager, with only the members 001 calls. No native plug-in is
' loaded: any existing file opens as a pass-through effect (see PassThroughPlugin.vb).

Imports Jacobi.Vst.Core
Imports Jacobi.Vst.Core.Host

Namespace Jacobi.Vst.Interop.Host

    Public Class VstPluginInfo
        Public Property ParameterCount As Integer
        Public Property ProgramCount As Integer
        Public Property AudioInputCount As Integer
        Public Property AudioOutputCount As Integer
    End Class

    ''' <summary>One loaded plug-in, reached through PluginCommandStub.</summary>
    Public Class VstPluginContext
        Implements IDisposable

        Private ReadOnly props As New Dictionary(Of String, Object)

        Public ReadOnly Property PluginCommandStub As IVstPluginCommandStub
        Public ReadOnly Property PluginInfo As VstPluginInfo

        Private Sub New(stub As PassThroughPlugin)
            PluginCommandStub = stub
            PluginInfo = New VstPluginInfo With {.ParameterCount = stub.ParameterCount, .ProgramCount = stub.ProgramCount,
                                                 .AudioInputCount = 2, .AudioOutputCount = 2}
        End Sub

        ''' <summary>Opens pluginPath as a plug-in; a missing file throws.</summary>
        Public Shared Function Create(pluginPath As String, hostCmdStub As IVstHostCommandStub) As VstPluginContext
            If Not IO.File.Exists(pluginPath) Then Throw New IO.FileNotFoundException("Plug-in file not found.", pluginPath)
            Return New VstPluginContext(New PassThroughPlugin(pluginPath, hostCmdStub))
        End Function

        ''' <summary>Keeps a host value with the context under a key.</summary>
        Public Sub [Set](key As String, value As Object)
            props(key) = value
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            props.Clear()
        End Sub
    End Class

    ''' <summary>Allocates bufferCount channel buffers of bufferSize samples each.</summary>
    Public Class VstAudioBufferManager
        Implements IDisposable

        Private buffers() As VstAudioBuffer

        Public Sub New(bufferCount As Integer, bufferSize As Integer)
            ReDim buffers(bufferCount - 1)
            For i = 0 To bufferCount - 1
                buffers(i) = New VstAudioBuffer(bufferSize)
            Next
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As VstAudioBuffer
            Get
                Return buffers(index)
            End Get
        End Property

        Public Function ToArray() As VstAudioBuffer()
            Return CType(buffers.Clone(), VstAudioBuffer())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            buffers = New VstAudioBuffer() {}
        End Sub
    End Class

End Namespace
