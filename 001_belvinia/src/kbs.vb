Namespace belvinia
''' <summary>
''' The flat settings of the older classes (audio console, mixer chain, old dictionary and text
''' formatters). Settings that the current settings still hold are read and written there;
''' the old speech style values (pauses, pitch, speed per voice) have no counterpart and keep
''' their own values here. A class, not a module: a module's Settings would hide
''' SettingsContainer.Settings everywhere.
''' </summary>
Friend Class kbs
    ''' <summary>
    ''' Milliseconds the old dictionary loop waits between looks at its threads.
    ''' </summary>
    Public Const PauseTH As Integer = 10

    ''' <summary>
    ''' Holds a single member, DotNet = 0. TTSAPI below hands out the stored API setting as a plain
    ''' Integer, not as this enum.
    ''' </summary>
    Friend Enum kbTTSAPI
        DotNet = 0
    End Enum

    ''' <summary>
    ''' This one shared instance serves the whole program. Its own-valued properties (pitch, speed
    ''' and pause values, announcements) exist only in this object. The forwarding properties keep
    ''' nothing of their own.
    ''' </summary>
    Public Shared ReadOnly Settings As New FlatSettings

    Friend Class FlatSettings
        ''' <summary>
        ''' SettingsContainer.Settings is looked up anew on every access rather than kept in a
        ''' field. So if the container's Settings object is replaced, every forwarding property
        ''' below reads and writes the new one at once.
        ''' </summary>
        Private ReadOnly Property S As kbSettings
            Get
                Return SettingsContainer.Settings
            End Get
        End Property

        ''' <summary>
        ''' Writable, so a change made through the old classes lands directly in the current
        ''' settings' Performance section.
        ''' </summary>
        Public Property TextThreads As Integer
            Get
                Return S.Performance.TextThreads
            End Get
            Set(value As Integer)
                S.Performance.TextThreads = value
            End Set
        End Property
        ''' <summary>
        ''' Like TextThreads, this is forwarded both ways, so the old and current code always see
        ''' the same priority.
        ''' </summary>
        Public Property PriorityText As Integer
            Get
                Return S.Performance.PriorityText
            End Get
            Set(value As Integer)
                S.Performance.PriorityText = value
            End Set
        End Property
        ''' <summary>
        ''' Read-only, as are both image values: the old classes can read the thumbnail settings but
        ''' cannot change them through here.
        ''' </summary>
        Public ReadOnly Property thumbSize As String
            Get
                Return S.Images.thumbSize
            End Get
        End Property
        Public ReadOnly Property thumbAspect As Boolean
            Get
                Return S.Images.thumbAspect
            End Get
        End Property
        ''' <summary>
        ''' The dictionary values are forwarded read-only from the current settings' Dic section.
        ''' </summary>
        Public ReadOnly Property DicOptimizeSimple As Integer
            Get
                Return S.Dic.OptimizeSimple
            End Get
        End Property
        Public ReadOnly Property DicCacheRegEx As Boolean
            Get
                Return S.Dic.CacheRegEx
            End Get
        End Property
        Public ReadOnly Property DicProcessBufferSize As Integer
            Get
                Return S.Dic.ProcessBufferSize
            End Get
        End Property
        Public ReadOnly Property dicfiles As String
            Get
                Return S.Dic.dicfiles
            End Get
        End Property
        ''' <summary>
        ''' Unlike its neighbours, this does not read S: the path comes from kbAudioSoX.SoxEXE.
        ''' </summary>
        Public ReadOnly Property SoxExe As String
            Get
                Return kbAudioSoX.SoxEXE
            End Get
        End Property
        ''' <summary>
        ''' The mixer values are read-only views of Audio.SoX.Mixer; changing them has to go through
        ''' the current settings.
        ''' </summary>
        Public ReadOnly Property SoxDJCrossFade As Single
            Get
                Return S.Audio.SoX.Mixer.CrossFade
            End Get
        End Property
        Public ReadOnly Property SoxDJFadeIN As Single
            Get
                Return S.Audio.SoX.Mixer.FadeIN
            End Get
        End Property
        Public ReadOnly Property SoxDJFX As String
            Get
                Return S.Audio.SoX.Mixer.FX
            End Get
        End Property
        Public ReadOnly Property SoxDJgain As Single
            Get
                Return S.Audio.SoX.Mixer.Gain
            End Get
        End Property
        Public ReadOnly Property SoxDJIntro As String
            Get
                Return S.Audio.SoX.Mixer.Intro
            End Get
        End Property
        Public ReadOnly Property SoxDJOutro As String
            Get
                Return S.Audio.SoX.Mixer.Outro
            End Get
        End Property
        Public ReadOnly Property SoxDJPLayList As String
            Get
                Return S.Audio.SoX.Mixer.PLayList
            End Get
        End Property
        Public ReadOnly Property SoxDJShuffle As Boolean
            Get
                Return S.Audio.SoX.Mixer.Shuffle
            End Get
        End Property
        ''' <summary>
        ''' The plug-in lists, one plug-in a line.
        ''' </summary>
        Public Property VSTvoice As String
            Get
                Return S.Audio.VST.VSTvoice
            End Get
            Set(value As String)
                S.Audio.VST.VSTvoice = value
            End Set
        End Property
        ''' <summary>
        ''' Forwarded both ways like VSTvoice. A write replaces the whole list text in Audio.VST, so
        ''' a caller adding one plug-in must pass the full list with it.
        ''' </summary>
        Public Property VSTdj As String
            Get
                Return S.Audio.VST.VSTdj
            End Get
            Set(value As String)
                S.Audio.VST.VSTdj = value
            End Set
        End Property
        Public Property VSTmaster As String
            Get
                Return S.Audio.VST.VSTmaster
            End Get
            Set(value As String)
                S.Audio.VST.VSTmaster = value
            End Set
        End Property
        ''' <summary>
        ''' Returned as Integer straight from TTS.API; with kbTTSAPI holding only DotNet = 0, a
        ''' stored 0 is the only value that matches a member.
        ''' </summary>
        Public ReadOnly Property TTSAPI As Integer
            Get
                Return S.TTS.API
            End Get
        End Property
        Public ReadOnly Property TTSengine As String
            Get
                Return S.TTS.Engine
            End Get
        End Property
        ''' <summary>
        ''' Reads the engine of the bilingual section (TTS.BiLang), not the main TTS.Engine above.
        ''' </summary>
        Public ReadOnly Property TTSEngine2 As String
            Get
                Return S.TTS.BiLang.Engine
            End Get
        End Property
        Public ReadOnly Property TTSBiLang As Boolean
            Get
                Return S.TTS.BiLang.Enabled
            End Get
        End Property
        Public ReadOnly Property TTSBiLangPattern As String
            Get
                Return S.TTS.BiLang.Pattern
            End Get
        End Property
        ''' <summary>
        ''' Unlike the BiLang engine, switch and pattern above, these two have no counterpart in the
        ''' current settings. They start at 0 and keep their own values here.
        ''' </summary>
        Public Property TTSBiLangPitch As Integer = 0
        Public Property TTSBiLangSpeed As Integer = 0

        ' Pause (ms), pitch and speed of the four voices: narration, direct speech, alternate
        ' direct speech, author.
        Public Property speakpause1 As Integer = 300
        Public Property speakpause2 As Integer = 300
        Public Property speakpause3 As Integer = 300
        Public Property speakpause4 As Integer = 300
        ''' <summary>
        ''' Pitch starts at 0 for each of the four voices, and pauses at 300 ms.
        ''' </summary>
        Public Property speakpitch1 As Integer = 0
        Public Property speakpitch2 As Integer = 0
        Public Property speakpitch3 As Integer = 0
        Public Property speakpitch4 As Integer = 0
        ''' <summary>
        ''' Speed, like pitch, defaults to 0 for all four voices.
        ''' </summary>
        Public Property speakspeed1 As Integer = 0
        Public Property speakspeed2 As Integer = 0
        Public Property speakspeed3 As Integer = 0
        Public Property speakspeed4 As Integer = 0
        ''' <summary>
        ''' The SSML set repeats the four-voice layout of the plain set with the same defaults
        ''' (pause 300, pitch 0, speed 0). It is still kept apart, so changing one set leaves the
        ''' other as it was.
        ''' </summary>
        Public Property SSMLSpeakPause1 As Integer = 300
        Public Property SSMLSpeakPause2 As Integer = 300
        Public Property SSMLSpeakPause3 As Integer = 300
        Public Property SSMLSpeakPause4 As Integer = 300
        Public Property SSMLSpeakPitch1 As Integer = 0
        Public Property SSMLSpeakPitch2 As Integer = 0
        Public Property SSMLSpeakPitch3 As Integer = 0
        Public Property SSMLSpeakPitch4 As Integer = 0
        Public Property SSMLSpeakSpeed1 As Integer = 0
        Public Property SSMLSpeakSpeed2 As Integer = 0
        Public Property SSMLSpeakSpeed3 As Integer = 0
        Public Property SSMLSpeakSpeed4 As Integer = 0
        ''' <summary>
        ''' The XML set is a third independent copy of the same layout and defaults.
        ''' </summary>
        Public Property XMLSpeakPause1 As Integer = 300
        Public Property XMLSpeakPause2 As Integer = 300
        Public Property XMLSpeakPause3 As Integer = 300
        Public Property XMLSpeakPause4 As Integer = 300
        Public Property XMLSpeakPitch1 As Integer = 0
        Public Property XMLSpeakPitch2 As Integer = 0
        Public Property XMLSpeakPitch3 As Integer = 0
        Public Property XMLSpeakPitch4 As Integer = 0
        Public Property XMLSpeakSpeed1 As Integer = 0
        Public Property XMLSpeakSpeed2 As Integer = 0
        Public Property XMLSpeakSpeed3 As Integer = 0
        Public Property XMLSpeakSpeed4 As Integer = 0

        ' Pauses (ms) after punctuation.
        Public Property PuncPauseBracket As Integer = 200
        ''' <summary>
        ''' The defaults rise with the strength of the mark: comma and bracket 200 ms, colon and
        ''' semicolon 300, full stop, exclamation and question 400, ellipsis 500.
        ''' </summary>
        Public Property PuncPauseColon As Integer = 300
        Public Property PuncPauseComma As Integer = 200
        Public Property PuncPauseDot As Integer = 400
        Public Property PuncPauseEllip As Integer = 500
        Public Property PuncPauseExcl As Integer = 400
        Public Property PuncPauseQuest As Integer = 400
        Public Property PuncPauseSemicol As Integer = 300

        ' Block announcements and the silence (ms) around a block and after an empty line.
        Public Property SpeakStartBlock As Boolean = False
        ''' <summary>
        ''' Both announcements are off by default, so a block is read without a spoken start or end
        ''' unless one is switched on.
        ''' </summary>
        Public Property SpeakEndBlock As Boolean = False
        ''' <summary>
        ''' A silence of 0 ms adds nothing around a block; only a positive value inserts a pause.
        ''' </summary>
        Public Property SpeakStartSilence As Integer = 0
        Public Property SpeakEndSilence As Integer = 0
        ''' <summary>
        ''' At 500 ms the empty-line pause equals the ellipsis default and is longer than every
        ''' other punctuation pause.
        ''' </summary>
        Public Property SpeakPauseEmptyLine As Integer = 500
    End Class
End Class
End Namespace
