' Holds an ordered list of VstPlugin instances that are created from DLL paths and share one audio
' format. Add with a format replaces the shared format with a copy before it creates the plugin.
' AddFromString builds plugins from CRLF-separated rows of the form path;id;flag.
Imports System.Runtime.InteropServices

Namespace belvinia
  Class VSTChain : Inherits List(Of VstPlugin)

    Private _Format As kbTextToSpeech.kbTTSFMT
    Property Format As kbTextToSpeech.kbTTSFMT
      Get
        Return _Format
      End Get
      Set(value As kbTextToSpeech.kbTTSFMT)
        _Format = value
      End Set
    End Property

    Public Overloads Sub Add(ByVal FileName As String, ByVal Format As kbTextToSpeech.kbTTSFMT, Optional id As String = Nothing)
      ' The shared format is replaced here, so plugins added later through the two-argument
      ' overload use this format as well.
      Me.Format = Format.Clone
      Dim Plug As New VstPlugin(FileName, Me.Format, id, True)
      Me.Add(Plug)

    End Sub

    Public Overloads Sub Add(ByVal FileName As String, Optional id As String = Nothing)
      Dim Plug As New VstPlugin(FileName, Me.Format, id, True)
      Me.Add(Plug)
    End Sub

    Public Sub New(ByVal fmt As kbTextToSpeech.kbTTSFMT)
      Format = fmt
    End Sub

    Public Sub AddFromString(ByVal t As String)
      If String.IsNullOrEmpty(t) Then Return
      Dim rows As String() = Split(t, vbCrLf), sPlug As String(), p As VstPlugin
      For Each l As String In rows
        sPlug = Split(l, ";")
        ' A row is used only if it has exactly three fields and the third is true, as in
        ' "a.dll;x;True". CBool throws on text that is not boolean.
        If sPlug.Length = 3 AndAlso CBool(sPlug(2)) Then
          p = New VstPlugin(sPlug(0), Me.Format, sPlug(1), True)
          Me.Add(p)
        End If
      Next

    End Sub

  End Class


  
End Namespace
