Imports System.Reflection
Imports System.Xml

Namespace belvinia
''' <summary>
''' Reads a settings.xml of the older versions: one element per setting under the root, or under
''' an element named after the computer. Each known setting goes to its place in the current
''' settings; one of the same name at the root of the current settings is taken as is; the old
''' voice and pause values go to the flat settings the older classes read (kbs). Values that do
''' not fit are skipped.
''' </summary>
Friend Class SettingsConverter
    Private Shared ReadOnly Map As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"TextThreads", "Performance.TextThreads"}, {"PriorityText", "Performance.PriorityText"},
        {"PrioritySox", "Performance.PrioritySox"}, {"PriorityAudioComp", "Performance.PriorityAudioComp"},
        {"thumbSize", "Images.thumbSize"}, {"thumbAspect", "Images.thumbAspect"},
        {"DicCacheRegEx", "Dic.CacheRegEx"}, {"DicOptimizeSimple", "Dic.OptimizeSimple"},
        {"DicProcessBufferSize", "Dic.ProcessBufferSize"}, {"dicfiles", "Dic.dicfiles"},
        {"SoxDJCrossFade", "Audio.SoX.Mixer.CrossFade"}, {"SoxDJFadeIN", "Audio.SoX.Mixer.FadeIN"},
        {"SoxDJFX", "Audio.SoX.Mixer.FX"}, {"SoxDJgain", "Audio.SoX.Mixer.Gain"},
        {"SoxDJIntro", "Audio.SoX.Mixer.Intro"}, {"SoxDJOutro", "Audio.SoX.Mixer.Outro"},
        {"SoxDJPLayList", "Audio.SoX.Mixer.PLayList"}, {"SoxDJShuffle", "Audio.SoX.Mixer.Shuffle"},
        {"VSTvoice", "Audio.VST.VSTvoice"}, {"VSTdj", "Audio.VST.VSTdj"}, {"VSTmaster", "Audio.VST.VSTmaster"},
        {"EnableDSP", "Audio.EnableDSP"}, {"AudioThreads", "Audio.WriteThreads"},
        {"SoxResampleC", "Audio.SoX.Resample.Enabled"}, {"SoxResampleV", "Audio.SoX.Resample.Frequency"},
        {"SoxChannelsC", "Audio.SoX.Channels.Enabled"}, {"SoxChannelsV", "Audio.SoX.Channels.Value"},
        {"TTSAPI", "TTS.API"}, {"TTSengine", "TTS.Engine"}, {"SSML", "TTS.XMLLayout"},
        {"TTSEngine2", "TTS.BiLang.Engine"}, {"TTSBiLang", "TTS.BiLang.Enabled"}, {"TTSBiLangPattern", "TTS.BiLang.Pattern"},
        {"audioHZ", "TTS.TTSAudioFormat.Hz"}, {"audioChan", "TTS.TTSAudioFormat.Ch"}, {"audioBits", "TTS.TTSAudioFormat.Bt"},
        {"TTSTimeOutMode", "TTS.Timeout.Mode"}, {"TTSTimeOutSeconds", "TTS.Timeout.Seconds"},
        {"DisableSpeakProgress", "TTS.DisableSpeakProgress"}}

    Public Sub Convert(ByVal doc As XmlDocument, ByVal settings As kbSettings)
        Dim root As XmlNode = doc.DocumentElement
        If root Is Nothing Then Return
        For Each n As XmlNode In root.ChildNodes
            If n.NodeType <> XmlNodeType.Element Then Continue For
            If n.SelectSingleNode("*") IsNot Nothing Then
                ' The computer's own settings.
                For Each c As XmlNode In n.ChildNodes
                    If c.NodeType = XmlNodeType.Element Then SetOne(settings, c.Name, c.InnerText)
                Next
            Else
                SetOne(settings, n.Name, n.InnerText)
            End If
        Next
    End Sub

    Private Sub SetOne(ByVal settings As kbSettings, ByVal name As String, ByVal value As String)
        Dim path As String = Nothing
        If Map.TryGetValue(name, path) Then
            SetPath(settings, path, value)
        ElseIf Not SetPath(settings, name, value) Then
            SetPath(kbs.Settings, name, value)
        End If
    End Sub

    ''' <summary>
    ''' Follows a dotted path of fields and properties from obj and sets the last one.
    ''' </summary>
    Private Function SetPath(ByVal obj As Object, ByVal path As String, ByVal value As String) As Boolean
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase
        Dim parts() As String = path.Split("."c)
        Try
            For i As Integer = 0 To parts.Length - 1
                If obj Is Nothing Then Return False
                Dim t As Type = obj.GetType
                Dim p As PropertyInfo = t.GetProperty(parts(i), flags, Nothing, Nothing, Type.EmptyTypes, Nothing)
                Dim f As FieldInfo = If(p Is Nothing, t.GetField(parts(i), flags), Nothing)
                If p Is Nothing AndAlso f Is Nothing Then Return False
                If i < parts.Length - 1 Then
                    obj = If(p IsNot Nothing, p.GetValue(obj), f.GetValue(obj))
                ElseIf p IsNot Nothing Then
                    If Not p.CanWrite Then Return False
                    p.SetValue(obj, ConvertValue(value, p.PropertyType))
                Else
                    If f.IsInitOnly Then Return False
                    f.SetValue(obj, ConvertValue(value, f.FieldType))
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Function ConvertValue(ByVal value As String, ByVal t As Type) As Object
        If t.IsEnum Then Return [Enum].Parse(t, value, True)
        Return System.Convert.ChangeType(value, t, Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
End Namespace
