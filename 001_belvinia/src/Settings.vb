' Holds the program's shared live settings, a default copy, presets and profiles, and moves them
' to and from XML files in the application folder. LoadSettings fills the live settings from
' settings.xml, passing files without a version attribute to SettingsConverter and the rest to
' XMLserializer, then loads presets.xml. SaveSettings backs up and writes both files, stamping the
' product version on each root. AudioSettings shows the property pattern the settings objects use:
' every getter reports the read by name, and every setter raises its own Changed event and
' ChangedCallback only when IsDirty finds a real change.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml

Namespace belvinia
''' <summary>
''' Обработка настроек
''' </summary>
Friend Class SettingsContainer
    ''' <summary>
    ''' Настройки
    ''' </summary>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Always)> Friend Shared ReadOnly Settings As New kbSettings
    ''' <summary>
    '''  Дефолтные настройки
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared ReadOnly DefaultSettings As New kbSettings
    ''' <summary>
    ''' Пресеты справочники
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared ReadOnly Presets As New SettingsPresets

    Friend Shared ReadOnly Profiles As New GlobalProfiles

    ''' <summary>
    ''' Загрузка настроек
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Sub LoadSettings()
        ' The live Settings instance is filled in place. Presets load even when the settings file
        ' was missing or skipped.
        LoadSettings(Settings, SettingsFile)

        Presets.Load()

    End Sub
    ''' <summary>
    ''' Загрузка настроек
    ''' </summary>
    Friend Shared Sub LoadSettings(ByRef settings As kbSettings, ByVal FileName As String)
        Dim fi As New FileInfo(FileName)
        If fi.Exists Then
            ' Files of 64 bytes or less are skipped, and the settings keep their existing values.
            If fi.Length <= 64 Then Return 'Если файл слишком маленький, то не верим ему
            If Not File.Exists(FileName) Then Return

            Dim srcXmlDocument As New XmlDocument
            Try
                srcXmlDocument.Load(FileName)
                Dim srcXmlNodeAudioStudio As XmlNode = srcXmlDocument.SelectSingleNode("/settings")
                ' Either root name is accepted; if neither exists, the node is Nothing, the
                ' Attributes access throws and the error dialog below appears.
                If srcXmlNodeAudioStudio Is Nothing Then srcXmlNodeAudioStudio = srcXmlDocument.SelectSingleNode("/Settings")

                Dim srcAttributeVersion As XmlAttribute = srcXmlNodeAudioStudio.Attributes("version")

                ' A root without a version attribute marks the older layout, which
                ' SettingsConverter maps into settings instead of the serializer.
                If srcAttributeVersion Is Nothing Then
                    'Старая версия настроек
                    Dim convertor As New SettingsConverter
                    convertor.Convert(srcXmlDocument, settings)
                    Return
                End If

                XMLserializer.DeSerialize(srcXmlNodeAudioStudio, settings, Nothing)

            Catch ex As Exception
                'ошибка чтения файла
                Select Case MessageBox.Show(String.Format("Файл настроек ""{0}"" поврежден:{1}{2}", FileName, vbCrLf, ex.ToString),
                                            "BelviNia", MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Error)
                    ' Retry reads the file again by recursion, Abort closes the application, and
                    ' Ignore returns with settings as they stand after the failed read.
                    Case Windows.Forms.DialogResult.Retry
                        LoadSettings(settings, FileName)
                    Case Windows.Forms.DialogResult.Abort
                        Application.Exit()
                End Select
            End Try
        Else
            'файл не существует
        End If
    End Sub

    ''' <summary>
    ''' Сохранение настроек
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Sub SaveSettings()
        ' A failed backup is swallowed so the save itself still goes ahead.
        Try
            'создать резервную копию
            If File.Exists(SettingsFile) Then
                ' Copies the previous file before it is overwritten, e.g. settings.xml to
                ' settings.bak in the same folder, replacing any older backup.
                File.Copy(SettingsFile, Path.ChangeExtension(SettingsFile, ".bak"), True)
            End If
        Catch ex As Exception
            'Failure copy backup file

        End Try

        ' Stamped on the object as well as on the root attribute written by the overload below.
        Settings.Version = Application.ProductVersion

        SaveSettings(Settings, SettingsFile)
        Presets.Save()
    End Sub
    ''' <summary>
    ''' Сохранение настроек
    ''' </summary>
    Friend Shared Sub SaveSettings(ByVal settings As kbSettings, ByVal FileName As String)
        Dim destXmlDocument As New XmlDocument()
        destXmlDocument.AppendChild(destXmlDocument.CreateXmlDeclaration("1.0", "utf-8", String.Empty))


        Dim destXmlNodeSettings As XmlNode = destXmlDocument.CreateElement("settings")
        ' This attribute is what LoadSettings checks to take the serializer path, so every file
        ' written here loads without conversion.
        destXmlNodeSettings.Attributes.Append(destXmlDocument.CreateAttribute("version")).Value = Application.ProductVersion
        destXmlDocument.AppendChild(destXmlNodeSettings)
        XMLserializer.Serialize(destXmlNodeSettings, settings, Nothing)

        destXmlDocument.Save(FileName)
    End Sub
    ''' <summary>
    ''' Файл настроек
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> Friend Shared ReadOnly Property SettingsFile As String
        Get
            Return Path.Combine(kbDataFolder.appPath, "settings.xml")
        End Get
    End Property
    Friend Shared Sub ResetSettings()
        ' Settings is ReadOnly, so a reset copies the default values into the existing instance
        ' rather than replacing it, and anything holding a reference to it keeps seeing the live
        ' object.
        ReflectionCloner.Clone(DefaultSettings, Settings, True, True)
    End Sub

    ''' <summary>
    ''' Both Nothing counts as unchanged, exactly one Nothing as changed, and otherwise Equals
    ''' decides; e.g. IsDirty(5, 5) is False and IsDirty(5, 6) is True.
    ''' </summary>
    Friend Shared Function IsDirty(Of T)(ByVal a As T, ByVal b As T) As Boolean
        If IsNothing(a) And IsNothing(b) Then Return False
        If IsNothing(a) Then Return True
        If IsNothing(b) Then Return True
        Return Not a.Equals(b)
    End Function


End Class
''' <summary>
''' Presets grouped by kind, kept in presets.xml apart from settings.xml.
''' </summary>
<System.Serializable>
<XMLSerializable(RootElementName:="presets")>
Friend Class SettingsPresets
    Public ReadOnly TTS As New TTSPresets
    Public ReadOnly Audio As New AudioPresets

    Private ReadOnly Property PresetsFile As String
        Get
            Return Path.Combine(kbDataFolder.appPath, "presets.xml")
        End Get
    End Property

    ''' <summary>
    ''' Builds the whole document in memory first, then backs up the existing file and overwrites
    ''' it; unlike SaveSettings, a failed backup copy here propagates to the caller and stops the
    ''' save.
    ''' </summary>
    Public Sub Save()
        Dim destXmlDocument As New XmlDocument()
        destXmlDocument.AppendChild(destXmlDocument.CreateXmlDeclaration("1.0", "utf-8", String.Empty))


        Dim destXmlNodePresets As XmlNode = destXmlDocument.CreateElement("presets")
        destXmlNodePresets.Attributes.Append(destXmlDocument.CreateAttribute("version")).Value = Application.ProductVersion
        destXmlDocument.AppendChild(destXmlNodePresets)
        XMLserializer.Serialize(destXmlNodePresets, Me, Nothing)

        'создать резервную копию

        If IO.File.Exists(PresetsFile) Then
            IO.File.Copy(PresetsFile, Path.ChangeExtension(PresetsFile, ".bak"), True)
        End If

        destXmlDocument.Save(PresetsFile)
    End Sub
    Public Sub Load()
        ' A missing file leaves the collections as they are. There is no root-name fallback or
        ' error handling here, so a damaged file throws to whoever called LoadSettings.
        If Not IO.File.Exists(PresetsFile) Then Return

        Dim srcXmlDocument As New XmlDocument
        srcXmlDocument.Load(PresetsFile)
        Dim srcXmlNodePresets As XmlNode = srcXmlDocument.SelectSingleNode("/presets")
        XMLserializer.DeSerialize(srcXmlNodePresets, Me, Nothing)
    End Sub

    <System.Serializable>
    <XMLSerializable()>
    Public Class TTSPresets

        Public ReadOnly ELAN As New PresetCollection(Of kbTextToSpeech.SpeechStylePresetELAN)
        Public ReadOnly SSML As New PresetCollection(Of kbTextToSpeech.SpeechStylePresetELAN)
        Public ReadOnly SXML As New PresetCollection(Of kbTextToSpeech.SpeechStylePresetELAN)

        Public Sub New()

        End Sub

    End Class

    <System.Serializable>
    <XMLSerializable()>
    Public Class AudioPresets
        Public ReadOnly AAC As New PresetCollection(Of kbSettingsElements.AAC)
        Public ReadOnly LAME As New PresetCollection(Of kbSettingsElements.LAME)
        Public ReadOnly CustomEncoders As New PresetCollection(Of kbSettingsElements.CustomEncoder)

        Public Sub New()

        End Sub

    End Class

End Class
End Namespace

Namespace belvinia.kbSettingsElements

    <System.Serializable>
    <XMLSerializable()>
    Friend Class AudioSettings
        Inherits PropertyNotify
        ''' <summary>
        ''' The nested encoder settings are constructed with this object as their iPropertyNotify,
        ''' as are SoX and VST below.
        ''' </summary>
        Public ReadOnly AAC As New kbSettingsElements.AAC(CType(Me, iPropertyNotify))
        Public ReadOnly MP3 As New kbSettingsElements.LAME(CType(Me, iPropertyNotify))
        Public ReadOnly Custom As New kbSettingsElements.CustomEncoder(CType(Me, iPropertyNotify))

        'Аудиоустройство
        Public Event AudioDeviceChanged As System.EventHandler
        Private _AudioDevice As Integer = -1
        ''' <summary>
        ''' The getter reports the read by name through RequestCallback before returning. The setter
        ''' always stores the value but raises AudioDeviceChanged and calls ChangedCallback only
        ''' when IsDirty finds it different, e.g. setting 2 over -1 notifies, while -1 over -1 does
        ''' not. The event name is the property name plus Changed, the form SetBinder looks for. The
        ''' properties below follow the same pattern.
        ''' </summary>
        Public Property AudioDevice As Integer
            Get
                RequestCallback(Me, "AudioDevice")
                Return _AudioDevice
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _AudioDevice) Then
                    _AudioDevice = value
                    RaiseEvent AudioDeviceChanged(Me, New System.EventArgs())
                    ChangedCallback(Me, "AudioDevice")
                Else
                    _AudioDevice = value
                End If
            End Set
        End Property

        Public Event WriteThreadsChanged As System.EventHandler
        Private _WriteThreads As Integer = 0
        ''' <summary>
        ''' Defaults to 0, with the same notify-on-change setter as AudioDevice.
        ''' </summary>
        Public Property WriteThreads As Integer
            Get
                RequestCallback(Me, "WriteThreads")
                Return _WriteThreads
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _WriteThreads) Then
                    _WriteThreads = value
                    RaiseEvent WriteThreadsChanged(Me, New System.EventArgs())
                    ChangedCallback(Me, "WriteThreads")
                Else
                    _WriteThreads = value
                End If
            End Set
        End Property

        Public Event CodecChanged As System.EventHandler
        Private _Codec As Codec = kbSettingsElements.Codec.Lame
        ''' <summary>
        ''' Defaults to Codec.Lame; a change raises CodecChanged before ChangedCallback.
        ''' </summary>
        Public Property Codec As Codec
            Get
                RequestCallback(Me, "Codec")
                Return _Codec
            End Get
            Set(ByVal value As Codec)
                If SettingsContainer.IsDirty(value, _Codec) Then
                    _Codec = value
                    RaiseEvent CodecChanged(Me, New System.EventArgs())
                    ChangedCallback(Me, "Codec")
                Else
                    _Codec = value
                End If
            End Set
        End Property

        Public Event EnableDSPChanged As System.EventHandler
        Private _EnableDSP As Boolean = False
        Public Property EnableDSP As Boolean
            Get
                RequestCallback(Me, "EnableDSP")
                Return _EnableDSP
            End Get
            Set(ByVal value As Boolean)

                ' Same pattern for a Boolean: setting True over False notifies once, and setting
                ' True again does not.
                If SettingsContainer.IsDirty(value, _EnableDSP) Then
                    _EnableDSP = value
                    RaiseEvent EnableDSPChanged(Me, New System.EventArgs())
                    ChangedCallback(Me, "EnableDSP")
                Else
                    _EnableDSP = value
                End If
            End Set
        End Property

        Public ReadOnly SoX As New SoxSettings(CType(Me, iPropertyNotify))
        ''' <summary>
        ''' Holds SoX presets beside the live SoX settings, separate from the SettingsPresets
        ''' collections.
        ''' </summary>
        Public ReadOnly SoXpresets As New PresetCollection(Of SoxSettings)

        Public Event FloatProcessingChanged As System.EventHandler
        Private _FloatProcessing As Boolean = False
        Public Property FloatProcessing As Boolean
            Get
                RequestCallback(Me, "FloatProcessing")
                Return _FloatProcessing
            End Get
            Set(ByVal value As Boolean)
                If SettingsContainer.IsDirty(value, _FloatProcessing) Then
                    _FloatProcessing = value
                    RaiseEvent FloatProcessingChanged(Me, New System.EventArgs())
                    ChangedCallback(Me, "FloatProcessing")
                Else
                    _FloatProcessing = value
                End If
            End Set
        End Property

        Public ReadOnly VST As New kbSettingsElements.VST(Me)

        Public Event WaveOutBufferMSChanged As System.EventHandler
        Private _WaveOutBufferMS As Integer = 100
        ''' <summary>
        ''' Defaults to 100, with WaveOutBufferCount below defaulting to 2; both follow the same
        ''' setter pattern.
        ''' </summary>
        Public Property WaveOutBufferMS As Integer
            Get
                RequestCallback(Me, "WaveOutBufferMS")
                Return _WaveOutBufferMS
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _WaveOutBufferMS) Then
                    _WaveOutBufferMS = value
                    RaiseEvent WaveOutBufferMSChanged(Me, New System.EventArgs())
                    ChangedCallback(Me, "WaveOutBufferMS")
                Else
                    _WaveOutBufferMS = value
                End If
            End Set
        End Property

        Public Event WaveOutBufferCountChanged As System.EventHandler
        Private _WaveOutBufferCount As Integer = 2
        Public Property WaveOutBufferCount As Integer
            Get
                RequestCallback(Me, "WaveOutBufferCount")
                Return _WaveOutBufferCount
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _WaveOutBufferCount) Then
                    _WaveOutBufferCount = value
                    RaiseEvent WaveOutBufferCountChanged(Me, New System.EventArgs())
                    ChangedCallback(Me, "WaveOutBufferCount")
                Else
                    _WaveOutBufferCount = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The notifier passed in goes to the PropertyNotify base.
        ''' </summary>
        Public Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
        End Sub

    End Class

End Namespace
