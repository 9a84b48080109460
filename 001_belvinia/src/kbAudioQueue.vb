Namespace belvinia
''Just an idea. queueing audio so speech genaration doesn't lag when multiple events are played at once
Class kbAudioQueue
    ''' <summary>
    ''' These members are only declared. Nothing in this class wires or uses them.
    ''' </summary>
    Public Input As New kbAudioModule
    Public Sox As kbAudioSoX
    Public Mixer As kbAudioMixer
    Sub New()

    End Sub
End Class
End Namespace
