Imports System.ComponentModel
Imports System.Drawing.Design
Namespace belvinia.kbTTS
''' <summary>
''' Status of TTSAudioGenerator's voice processing
''' </summary>
Friend Class kbTTSStatus

    ''' <summary>
    ''' Written only through Text, so TextLength stays in step with it.
    ''' </summary>
    Private _Text As String

    ''' <summary>
    ''' Original text for voice synth
    ''' </summary>
    Public Property Text As String
        Set(ByVal value As String)
            Me._Text = value
            ' The value must not be Nothing, since its Length is read here. TextLength counts
            ' characters, the same unit as ReadingPosition.
            _TextLength = value.Length
        End Set
        Get
            Return Me._Text
        End Get
    End Property

    ''' <summary>
    ''' Position in text being spoken
    ''' </summary>
    Public Property ReadingPosition As Integer

    ''' <summary>
    ''' Currently read text length for highlighting purposes
    ''' </summary>
    Public Property ReadingLength As Integer

    ''' <summary>
    ''' Length of text assigned for voice synth
    ''' </summary>
    Public ReadOnly Property TextLength As Integer

    ''' <summary>
    ''' Format of voice input text (Plain/XML)
    ''' </summary>
    Public Property TextFormat As String

    ''' <summary>
    ''' Voice synth engine
    ''' </summary>
    Public Property Engine As String

    ''' <summary>
    ''' Current length of timeout
    ''' </summary>
    Public Property TimeoutCount As Integer

End Class
End Namespace
