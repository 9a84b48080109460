' Defines the settings objects for a SoX audio mixer, its resampling step, a generic on/off effect
' slot and the text-to-speech engine, all marked for serialization. Every class inherits
' PropertyNotify and passes an iPropertyNotify to the base constructor. Each property follows one
' pattern. The getter calls RequestCallback with the property's name before returning the backing
' field. The setter always stores the value, but raises its per-property event and calls
' ChangedCallback only when SettingsContainer.IsDirty returns True. TTSsettings also owns nested
' settings objects through ReadOnly fields that are built with Me as their notify target, so their
' traffic routes back through this instance.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Threading

Namespace belvinia.kbSettingsElements
<Serializable>
<XMLSerializable>
Class SoxMixerSettings
    Inherits PropertyNotify

    ''' <summary>
    ''' The notify object is handed straight to PropertyNotify, so it must exist before any property
    ''' is read or written; every getter and setter below calls into the base class.
    ''' </summary>
    Public Sub New(Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub

    Private _Enabled As Boolean = False
    Public Property Enabled As Boolean
        Get
            ' RequestCallback runs on every read with the property's name as a string, so renaming
            ' a property also means changing this literal, or the hook receives a stale name.
            RequestCallback(Me, "Enabled")
            Return _Enabled
        End Get
        Set(value As Boolean)
            ' The field is written in both branches, so it always holds the last assigned value.
            ' IsDirty decides only whether listeners hear about it. Every property in this file
            ' repeats this shape.
            If SettingsContainer.IsDirty(Of Boolean)(value, _Enabled) Then
                _Enabled = value
                ' The field is assigned before the event is raised, so handlers reading Enabled
                ' see the new value. The typed event fires before the generic ChangedCallback.
                RaiseEvent EnabledChanged(Me, New EventArgs())
                ChangedCallback(Me, "Enabled")
            Else
                ' When IsDirty returns False the value is still stored, but no event or
                ' ChangedCallback is issued.
                _Enabled = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each property has its own EventHandler event with empty EventArgs, so subscribers must read
    ''' the property again to learn the new value.
    ''' </summary>
    Public Event EnabledChanged As EventHandler

    ''' <summary>
    ''' The gain starts at 0.3969 and has no range check; any Single is accepted and notified.
    ''' </summary>
    Private _Gain As Single = 0.3969F
    Public Property Gain As Single
        Get
            RequestCallback(Me, "Gain")
            Return _Gain
        End Get
        Set(value As Single)
            If SettingsContainer.IsDirty(Of Single)(value, _Gain) Then
                _Gain = value
                RaiseEvent GainChanged(Me, New EventArgs())
                ChangedCallback(Me, "Gain")
            Else
                _Gain = value
            End If
        End Set
    End Property
    Public Event GainChanged As EventHandler

    ''' <summary>
    ''' The default is a SoX effect string: gain -6, then an mcompand with bands split at 600 and
    ''' 6000. Each band's parameters are quoted, with doubled quotes in the literal, so each stays
    ''' one argument.
    ''' </summary>
    Private _FX As String = "gain -6 mcompand ""0.001,0.0101 -18,-18,0,-7 0"" 600 ""0.124,0.384 -48,-48,0,-45 -10"" 6000 ""0.002,0.009 -29,-29,0,-22 -14"""
    Public Property FX As String
        Get
            RequestCallback(Me, "FX")
            Return _FX
        End Get
        Set(value As String)
            If SettingsContainer.IsDirty(Of String)(value, _FX) Then
                _FX = value
                RaiseEvent FXChanged(Me, New EventArgs())
                ChangedCallback(Me, "FX")
            Else
                _FX = value
            End If
        End Set
    End Property
    Public Event FXChanged As EventHandler

    ''' <summary>
    ''' The playlist starts as an empty string, not Nothing, and is stored verbatim with no parsing
    ''' or validation here.
    ''' </summary>
    Private _PLayList As String = ""
    Public Property PLayList As String
        Get
            RequestCallback(Me, "PLayList")
            Return _PLayList
        End Get
        Set(value As String)
            If SettingsContainer.IsDirty(Of String)(value, _PLayList) Then
                _PLayList = value
                RaiseEvent PLayListChanged(Me, New EventArgs())
                ChangedCallback(Me, "PLayList")
            Else
                _PLayList = value
            End If
        End Set
    End Property
    Public Event PLayListChanged As EventHandler

    ''' <summary>
    ''' CrossFade, FadeIN and FadeOUT are plain Singles starting at 5, 10 and 5; nothing here checks
    ''' that they are non-negative or consistent with each other.
    ''' </summary>
    Private _CrossFade As Single = 5.0F
    Public Property CrossFade As Single
        Get
            RequestCallback(Me, "CrossFade")
            Return _CrossFade
        End Get
        Set(value As Single)
            If SettingsContainer.IsDirty(Of Single)(value, _CrossFade) Then
                _CrossFade = value
                RaiseEvent CrossFadeChanged(Me, New EventArgs())
                ChangedCallback(Me, "CrossFade")
            Else
                _CrossFade = value
            End If
        End Set
    End Property
    Public Event CrossFadeChanged As EventHandler

    Private _FadeIN As Single = 10.0F
    Public Property FadeIN As Single
        Get
            RequestCallback(Me, "FadeIN")
            Return _FadeIN
        End Get
        Set(value As Single)
            If SettingsContainer.IsDirty(Of Single)(value, _FadeIN) Then
                _FadeIN = value
                RaiseEvent FadeINChanged(Me, New EventArgs())
                ChangedCallback(Me, "FadeIN")
            Else
                _FadeIN = value
            End If
        End Set
    End Property
    Public Event FadeINChanged As EventHandler

    Private _FadeOUT As Single = 5.0F
    Public Property FadeOUT As Single
        Get
            RequestCallback(Me, "FadeOUT")
            Return _FadeOUT
        End Get
        Set(value As Single)
            If SettingsContainer.IsDirty(Of Single)(value, _FadeOUT) Then
                _FadeOUT = value
                RaiseEvent FadeOUTChanged(Me, New EventArgs())
                ChangedCallback(Me, "FadeOUT")
            Else
                _FadeOUT = value
            End If
        End Set
    End Property
    Public Event FadeOUTChanged As EventHandler

    ''' <summary>
    ''' Shuffle starts off; it is a flag only, and no ordering is done in this class.
    ''' </summary>
    Private _Shuffle As Boolean = False
    Public Property Shuffle As Boolean
        Get
            RequestCallback(Me, "Shuffle")
            Return _Shuffle
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _Shuffle) Then
                _Shuffle = value
                RaiseEvent ShuffleChanged(Me, New EventArgs())
                ChangedCallback(Me, "Shuffle")
            Else
                _Shuffle = value
            End If
        End Set
    End Property
    Public Event ShuffleChanged As EventHandler

    ''' <summary>
    ''' Intro and Outro both start empty and are stored as given, with no check that they name
    ''' anything.
    ''' </summary>
    Private _Intro As String = ""
    Public Property Intro As String
        Get
            RequestCallback(Me, "Intro")
            Return _Intro
        End Get
        Set(value As String)
            If SettingsContainer.IsDirty(Of String)(value, _Intro) Then
                _Intro = value
                RaiseEvent IntroChanged(Me, New EventArgs())
                ChangedCallback(Me, "Intro")
            Else
                _Intro = value
            End If
        End Set
    End Property
    Public Event IntroChanged As EventHandler

    Private _Outro As String = ""
    Public Property Outro As String
        Get
            RequestCallback(Me, "Outro")
            Return _Outro
        End Get
        Set(value As String)
            If SettingsContainer.IsDirty(Of String)(value, _Outro) Then
                _Outro = value
                RaiseEvent OutroChanged(Me, New EventArgs())
                ChangedCallback(Me, "Outro")
            Else
                _Outro = value
            End If
        End Set
    End Property
    Public Event OutroChanged As EventHandler

    ''' <summary>
    ''' SingleStream is the only flag in this class that starts True.
    ''' </summary>
    Private _SingleStream As Boolean = True
    Public Property SingleStream As Boolean
        Get
            RequestCallback(Me, "SingleStream")
            Return _SingleStream
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _SingleStream) Then
                _SingleStream = value
                RaiseEvent SingleStreamChanged(Me, New EventArgs())
                ChangedCallback(Me, "SingleStream")
            Else
                _SingleStream = value
            End If
        End Set
    End Property
    Public Event SingleStreamChanged As EventHandler

    ''' <summary>
    ''' CueLog starts False and follows the same notify-on-dirty setter as the other flags.
    ''' </summary>
    Private _CueLog As Boolean = False
    Public Property CueLog As Boolean
        Get
            RequestCallback(Me, "CueLog")
            Return _CueLog
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _CueLog) Then
                _CueLog = value
                RaiseEvent CueLogChanged(Me, New EventArgs())
                ChangedCallback(Me, "CueLog")
            Else
                _CueLog = value
            End If
        End Set
    End Property
    Public Event CueLogChanged As EventHandler

    ''' <summary>
    ''' LastDir starts empty and takes any string; like every setter here, a changed value raises
    ''' LastDirChanged and then ChangedCallback.
    ''' </summary>
    Private _LastDir As String = ""
    Public Property LastDir As String
        Get
            RequestCallback(Me, "LastDir")
            Return _LastDir
        End Get
        Set(value As String)
            If SettingsContainer.IsDirty(Of String)(value, _LastDir) Then
                _LastDir = value
                RaiseEvent LastDirChanged(Me, New EventArgs())
                ChangedCallback(Me, "LastDir")
            Else
                _LastDir = value
            End If
        End Set
    End Property
    Public Event LastDirChanged As EventHandler
End Class

<Serializable>
<XMLSerializable>
Class SoxFX(Of T)
    Inherits PropertyNotify

    Private _Enabled As Boolean = False
    Public Property Enabled As Boolean
        Get
            RequestCallback(Me, "Enabled")
            Return _Enabled
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _Enabled) Then
                _Enabled = value
                RaiseEvent EnabledChanged(Me, New EventArgs())
                ChangedCallback(Me, "Enabled")
            Else
                _Enabled = value
            End If
        End Set
    End Property
    Public Event EnabledChanged As EventHandler

    ''' <summary>
    ''' Without the three-argument constructor, _Value holds the language default for T: Nothing for
    ''' reference types, zero or False for value types.
    ''' </summary>
    Private _Value As T
    Public Property Value As T
        Get
            RequestCallback(Me, "Value")
            Return _Value
        End Get
        Set(value As T)
            ' IsDirty is called with the generic T, so change detection for Value depends on how
            ' IsDirty handles that type.
            If SettingsContainer.IsDirty(Of T)(value, _Value) Then
                _Value = value
                RaiseEvent ValueChanged(Me, New EventArgs())
                ChangedCallback(Me, "Value")
            Else
                _Value = value
            End If
        End Set
    End Property
    Public Event ValueChanged As EventHandler

    ''' <summary>
    ''' Sets Enabled and Value through the properties rather than the fields, so the setters,
    ''' IsDirty and ChangedCallback run during construction. No outside handler can be attached yet,
    ''' so only ChangedCallback can reach other code.
    ''' </summary>
    Public Sub New(Enabled As Boolean, Value As T, Notify As iPropertyNotify)
        MyBase.New(Notify)
        ' MyBase.New has already run, so the notify object is in place before these setters call
        ' back into the base class.
        Me.Enabled = Enabled
        Me.Value = Value
    End Sub

    ''' <summary>
    ''' Leaves Enabled False and Value at the default for T.
    ''' </summary>
    Public Sub New(Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub
End Class

<Serializable>
<XMLSerializable>
Class SoxResample
    Inherits PropertyNotify

    Public Sub New(Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub

    Private _Enabled As Boolean = False
    Public Property Enabled As Boolean
        Get
            RequestCallback(Me, "Enabled")
            Return _Enabled
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _Enabled) Then
                _Enabled = value
                RaiseEvent EnabledChanged(Me, New EventArgs())
                ChangedCallback(Me, "Enabled")
            Else
                _Enabled = value
            End If
        End Set
    End Property
    Public Event EnabledChanged As EventHandler

    ''' <summary>
    ''' Frequency starts at 0, and no range check is applied here.
    ''' </summary>
    Private _Frequency As Integer = 0
    Public Property Frequency As Integer
        Get
            RequestCallback(Me, "Frequency")
            Return _Frequency
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _Frequency) Then
                _Frequency = value
                RaiseEvent FrequencyChanged(Me, New EventArgs())
                ChangedCallback(Me, "Frequency")
            Else
                _Frequency = value
            End If
        End Set
    End Property
    Public Event FrequencyChanged As EventHandler

    ''' <summary>
    ''' Quality starts at 4; the setter accepts any Integer.
    ''' </summary>
    Private _Quality As Integer = 4
    Public Property Quality As Integer
        Get
            RequestCallback(Me, "Quality")
            Return _Quality
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _Quality) Then
                _Quality = value
                RaiseEvent QualityChanged(Me, New EventArgs())
                ChangedCallback(Me, "Quality")
            Else
                _Quality = value
            End If
        End Set
    End Property
    Public Event QualityChanged As EventHandler
End Class

<Serializable>
<XMLSerializable>
Class TTSsettings
    Inherits PropertyNotify

    Private _TroubleShootBlacklistNet As String = "" 'Speech synth types (Net #, or Namespace) that will
    'NOT BE ALLOWED to be used. (comma separated)
    Public Property TroubleShootBlacklistNet As String
        Get
            RequestCallback(Me, "TroubleShootBlacklistNet")
            Return _TroubleShootBlacklistNet
        End Get
        Set(value As String)
            If SettingsContainer.IsDirty(Of String)(value, _TroubleShootBlacklistNet) Then
                _TroubleShootBlacklistNet = value
                RaiseEvent TroubleShootBlacklistNetChanged(Me, New EventArgs())
                ChangedCallback(Me, "TroubleShootBlacklistNet")
            Else
                _TroubleShootBlacklistNet = value
            End If
        End Set
    End Property
    Public Event TroubleShootBlacklistNetChanged As EventHandler

    Private _TroubleShootBlacklistSpeechlib As String = "" 'Speech synth Net #, that will NOT be used. (comma separated)
    'we may have to blacklist that missbehaving synth...
    Public Property TroubleShootBlacklistSpeechlib As String
        Get
            RequestCallback(Me, "TroubleShootBlacklistSpeechlib")
            Return _TroubleShootBlacklistSpeechlib
        End Get
        Set(value As String)
            If SettingsContainer.IsDirty(Of String)(value, _TroubleShootBlacklistSpeechlib) Then
                _TroubleShootBlacklistSpeechlib = value
                RaiseEvent TroubleShootBlacklistSpeechlibChanged(Me, New EventArgs())
                ChangedCallback(Me, "TroubleShootBlacklistSpeechlib")
            Else
                _TroubleShootBlacklistSpeechlib = value
            End If
        End Set
    End Property
    Public Event TroubleShootBlacklistSpeechlibChanged As EventHandler

    Private _TroubleShootDisableDotNetManaged As Boolean = False 'when enabled, .net speech synths will not be available
    Public Property TroubleShootDisableDotNetManaged As Boolean
        Get
            RequestCallback(Me, "TroubleShootDisableDotNetManaged")
            Return _TroubleShootDisableDotNetManaged
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _TroubleShootDisableDotNetManaged) Then
                _TroubleShootDisableDotNetManaged = value
                RaiseEvent TroubleShootDisableDotNetManagedChanged(Me, New EventArgs())
                ChangedCallback(Me, "TroubleShootDisableDotNetManaged")
            Else
                _TroubleShootDisableDotNetManaged = value
            End If
        End Set
    End Property
    Public Event TroubleShootDisableDotNetManagedChanged As EventHandler

    Private _TroubleShootDisableSpeechLib As Boolean = False 'when enabled, SpeechLib synths will not be enabled.
    'they are often buggy.
    Public Property TroubleShootDisableSpeechLib As Boolean
        Get
            RequestCallback(Me, "TroubleShootDisableSpeechLib")
            Return _TroubleShootDisableSpeechLib
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _TroubleShootDisableSpeechLib) Then
                _TroubleShootDisableSpeechLib = value
                RaiseEvent TroubleShootDisableSpeechLibChanged(Me, New EventArgs())
                ChangedCallback(Me, "TroubleShootDisableSpeechLib")
            Else
                _TroubleShootDisableSpeechLib = value
            End If
        End Set
    End Property
    Public Event TroubleShootDisableSpeechLibChanged As EventHandler

    ''' <summary>
    ''' API is a plain Integer starting at 0, with no validation in the setter.
    ''' </summary>
    Private _API As Integer = 0
    Public Property API As Integer
        Get
            RequestCallback(Me, "API")
            Return _API
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _API) Then
                _API = value
                RaiseEvent APIChanged(Me, New EventArgs())
                ChangedCallback(Me, "API")
            Else
                _API = value
            End If
        End Set
    End Property
    Public Event APIChanged As EventHandler

    Private _DisableSpeakProgress As Boolean = False  'Char progress events cause high CPU on windows 10
    'in VM. will help keep without
    Public Property DisableSpeakProgress As Boolean
        Get
            RequestCallback(Me, "DisableSpeakProgress")
            Return _DisableSpeakProgress
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _DisableSpeakProgress) Then
                _DisableSpeakProgress = value
                RaiseEvent DisableSpeakProgressChanged(Me, New EventArgs())
                ChangedCallback(Me, "DisableSpeakProgress")
            Else
                _DisableSpeakProgress = value
            End If
        End Set
    End Property
    Public Event DisableSpeakProgressChanged As EventHandler

    ''' <summary>
    ''' Engine holds the voice name as a string; the default name ends in 16Khz, which matches the
    ''' 16000 passed to TTSAudioFormat below.
    ''' </summary>
    Private _Engine As String = "ELAN TTS Russian (Nicolai 16Khz)"
    Public Property Engine As String
        Get
            RequestCallback(Me, "Engine")
            Return _Engine
        End Get
        Set(value As String)
            If SettingsContainer.IsDirty(Of String)(value, _Engine) Then
                _Engine = value
                RaiseEvent EngineChanged(Me, New EventArgs())
                ChangedCallback(Me, "Engine")
            Else
                _Engine = value
            End If
        End Set
    End Property
    Public Event EngineChanged As EventHandler

    ''' <summary>
    ''' Nested settings are ReadOnly fields, so the objects are never swapped out. Changes happen on
    ''' their own properties. Each gets Me as its notifier, and field initializers run after
    ''' MyBase.New, so Me is already wired to the outer notify object.
    ''' </summary>
    Public ReadOnly BiLang As BiLang = New BiLang(Me)

    Private _XMLLayout As Boolean = False 'use tags?
    Public Property XMLLayout As Boolean
        Get
            RequestCallback(Me, "XMLLayout")
            Return _XMLLayout
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _XMLLayout) Then
                _XMLLayout = value
                RaiseEvent XMLLayoutChanged(Me, New EventArgs())
                ChangedCallback(Me, "XMLLayout")
            Else
                _XMLLayout = value
            End If
        End Set
    End Property
    Public Event XMLLayoutChanged As EventHandler

    ''' <summary>
    ''' There are three style preset objects, one per markup flavour, and each is created eagerly
    ''' whether or not XMLLayout is enabled.
    ''' </summary>
    Public ReadOnly StylesELAN As kbTextToSpeech.SpeechStylePresetELAN = New kbTextToSpeech.SpeechStylePresetELAN(Me)
    Public ReadOnly StylesSSML As kbTextToSpeech.SpeechStylePresetSSML = New kbTextToSpeech.SpeechStylePresetSSML(Me)
    Public ReadOnly StylesSXML As kbTextToSpeech.SpeechStylePresetSXML = New kbTextToSpeech.SpeechStylePresetSXML(Me)

    ''' <summary>
    ''' The format is fixed at construction as 16000, 16, 1 with Me as notifier; only its own
    ''' members can change afterwards.
    ''' </summary>
    Public ReadOnly TTSAudioFormat As AudioFormat = New AudioFormat(16000, 16, 1, Me)

    ''' <summary>
    ''' The default rate is 125/9 characters per second. For example, 250 characters correspond to
    ''' 250 × 9 / 125 = 18 seconds at that rate.
    ''' </summary>
    Private _AverageCharsPerSecond As Double = 13.88888888888889 'used in kbTextToSpeech.CreateXMLLayout,
    Public Property AverageCharsPerSecond As Double
        Get
            RequestCallback(Me, "AverageCharsPerSecond")
            Return _AverageCharsPerSecond
        End Get
        Set(value As Double)
            ' Comparison goes through IsDirty(Of Double), so whether a tiny floating-point
            ' difference counts as a change is decided there. The value is stored either way.
            If SettingsContainer.IsDirty(Of Double)(value, _AverageCharsPerSecond) Then
                _AverageCharsPerSecond = value
                RaiseEvent AverageCharsPerSecondChanged(Me, New EventArgs())
                ChangedCallback(Me, "AverageCharsPerSecond")
            Else
                _AverageCharsPerSecond = value
            End If
        End Set
    End Property
    Public Event AverageCharsPerSecondChanged As EventHandler

    ''' <summary>
    ''' Timeout settings follow the same nested pattern as BiLang and the style presets: ReadOnly,
    ''' built with Me, and notifying through this object.
    ''' </summary>
    Public ReadOnly Timeout As TimeOutsettings = New TimeOutsettings(Me)

    ''' <summary>
    ''' The ReadOnly nested objects above are created after this base call returns, so the
    ''' constructor needs nothing beyond passing the notify object on.
    ''' </summary>
    Public Sub New(Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub
End Class
End Namespace
