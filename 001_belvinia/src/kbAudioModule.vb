' Is the base write-only Stream for a processing chain. Write forwards bytes to OutStream if one
' is set and adds their count to a running total. Subclasses transform the data and then call
' MyBase.Write to pass it on. OutputFormat falls back to InputFormat unless a format was assigned.
' Length, Position and Seek all report the running byte total.
Imports System.IO

Namespace belvinia
  Class kbAudioModule : Inherits Stream

    Friend Overridable Property InputFormat As kbTextToSpeech.kbTTSFMT
    Friend Overridable Property OutputFormat As kbTextToSpeech.kbTTSFMT
      Get
        If _OutputFormat Is Nothing Then
          Return InputFormat
        Else
          Return _OutputFormat
        End If
      End Get
      Set(value As kbTextToSpeech.kbTTSFMT)
        _OutputFormat = value
      End Set
    End Property

    Friend Overridable Property OutStream As Stream
    ''' <summary>
    ''' The base Write never checks Bypass. kbAudioSoX overrides the property to act on it.
    ''' </summary>
    Friend Overridable Property Bypass As Boolean = False
    Dim _len As Long
    Dim _OutputFormat As kbTextToSpeech.kbTTSFMT
    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
      If OutStream IsNot Nothing Then OutStream.Write(buffer, offset, count)
      ' Bytes are counted even when no OutStream is set.
      _len += count
    End Sub


    Public Overrides ReadOnly Property CanRead As Boolean
      Get
        Return False
      End Get
    End Property

    Public Overrides ReadOnly Property CanSeek As Boolean
      Get
        Return False
      End Get
    End Property

    Public Overrides ReadOnly Property CanWrite As Boolean
      Get
        Return True
      End Get
    End Property

    Public Overrides Sub Flush()
      'Nothing
    End Sub

    Public Overrides ReadOnly Property Length As Long
      Get
        Return _len
      End Get
    End Property

    Public Overrides Property Position As Long
      Get
        Return _len
      End Get
      Set(value As Long)
        ' Overwrites the running total. kbAudioSoX adds to it through Position.
        _len = value
      End Set
    End Property

    Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
      ' Nothing converts to 0 for Integer, which Stream callers read as end of stream.
      Return Nothing
    End Function

    Public Overrides Function Seek(offset As Long, origin As SeekOrigin) As Long
      Return _len
    End Function

    Public Overrides Sub SetLength(value As Long)
    End Sub
  End Class
End Namespace
