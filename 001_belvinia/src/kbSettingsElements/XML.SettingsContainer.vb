' Two serializable settings classes store reader display options and SoX audio-processing options
' behind properties that report both reads and changes. Each getter calls RequestCallback with its
' own property name and then returns the backing field. Each setter asks SettingsContainer.IsDirty
' whether the incoming value differs from the stored one. When it does, the setter stores the
' value, raises that property's Changed event and calls ChangedCallback, in that order.
' SoxSettings also exposes read-only effect objects, each built with the inherited PropertyNotify.
Namespace belvinia.kbSettingsElements
<[Serializable]>
<XMLSerializable>
Class ReadSettings
    Inherits PropertyNotify

    ''' <summary>
    ''' The normal pair defaults to the system Window and WindowText colours. The H-prefixed pair
    ''' further down defaults to fixed DarkBlue text on LightGray.
    ''' </summary>
    Private _ColorBG As Color = Color.FromKnownColor(KnownColor.Window)
    Private _ColorText As Color = Color.FromKnownColor(KnownColor.WindowText)
    ''' <summary>
    ''' The default is 12 points, since a Font built from a family name and size measures in points.
    ''' The getter hands out this same instance rather than a copy.
    ''' </summary>
    Private _Font As Font = New Font("Microsoft Sans Serif", 12.0!)
    Private _HColorBG As Color = Color.LightGray
    Private _HColorText As Color = Color.DarkBlue
    Private _HideEmph As Boolean = True
    Private _HideTags As Boolean = True
    Private _ShowPeak As Boolean = False
    ''' <summary>
    ''' Setters do no range checking, so Volume and MouseSeek store any Integer they are given.
    ''' </summary>
    Private _Volume As Integer = 127
    Private _MouseSeek As Integer = 0
    Private _AutoScroll As Boolean = True
    Private _AutoHL As Boolean = True

    ''' <summary>
    ''' Whatever the base class does with Notify determines where the RequestCallback and
    ''' ChangedCallback calls end up.
    ''' </summary>
    Sub New(Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub

    Public Property ColorBG As Color
        Get
            ' This runs on every read, including reads made by event handlers reacting to a
            ' change. A handler that reads ColorBG therefore produces another request callback.
            RequestCallback(Me, "ColorBG")
            Return _ColorBG
        End Get
        Set(value As Color)
            ' For example, assigning the colour already stored makes IsDirty return False. The
            ' Else branch then stores it silently, with no ColorBGChanged event and no
            ' ChangedCallback.
            If SettingsContainer.IsDirty(Of Color)(value, _ColorBG) Then
                _ColorBG = value
                ' The field is written before the event fires, so any handler that reads ColorBG
                ' already sees the new value.
                RaiseEvent ColorBGChanged(Me, New EventArgs())
                ChangedCallback(Me, "ColorBG")
            Else
                _ColorBG = value
            End If
        End Set
    End Property
    Public Event ColorBGChanged As EventHandler

    Public Property ColorText As Color
        Get
            RequestCallback(Me, "ColorText")
            Return _ColorText
        End Get
        Set(value As Color)
            If SettingsContainer.IsDirty(Of Color)(value, _ColorText) Then
                _ColorText = value
                RaiseEvent ColorTextChanged(Me, New EventArgs())
                ChangedCallback(Me, "ColorText")
            Else
                _ColorText = value
            End If
        End Set
    End Property
    Public Event ColorTextChanged As EventHandler

    Public Property Font As Font
        Get
            RequestCallback(Me, "Font")
            Return _Font
        End Get
        Set(value As Font)
            ' The comparison is delegated to IsDirty with Font as the type argument. Whether two
            ' distinct Font objects with equal settings count as dirty depends on that method.
            If SettingsContainer.IsDirty(Of Font)(value, _Font) Then
                _Font = value
                RaiseEvent FontChanged(Me, New EventArgs())
                ChangedCallback(Me, "Font")
            Else
                _Font = value
            End If
        End Set
    End Property
    Public Event FontChanged As EventHandler

    Public Property HColorBG As Color
        Get
            RequestCallback(Me, "HColorBG")
            Return _HColorBG
        End Get
        Set(value As Color)
            If SettingsContainer.IsDirty(Of Color)(value, _HColorBG) Then
                _HColorBG = value
                RaiseEvent HColorBGChanged(Me, New EventArgs())
                ChangedCallback(Me, "HColorBG")
            Else
                _HColorBG = value
            End If
        End Set
    End Property
    Public Event HColorBGChanged As EventHandler

    Public Property HColorText As Color
        Get
            RequestCallback(Me, "HColorText")
            Return _HColorText
        End Get
        Set(value As Color)
            If SettingsContainer.IsDirty(Of Color)(value, _HColorText) Then
                _HColorText = value
                RaiseEvent HColorTextChanged(Me, New EventArgs())
                ChangedCallback(Me, "HColorText")
            Else
                _HColorText = value
            End If
        End Set
    End Property
    Public Event HColorTextChanged As EventHandler

    Public Property HideEmph As Boolean
        Get
            RequestCallback(Me, "HideEmph")
            Return _HideEmph
        End Get
        Set(value As Boolean)
            ' Boolean flags follow the same order as the colours. For example, setting HideEmph
            ' from True to False stores False, raises HideEmphChanged, then calls ChangedCallback
            ' with "HideEmph".
            If SettingsContainer.IsDirty(Of Boolean)(value, _HideEmph) Then
                _HideEmph = value
                RaiseEvent HideEmphChanged(Me, New EventArgs())
                ChangedCallback(Me, "HideEmph")
            Else
                _HideEmph = value
            End If
        End Set
    End Property
    Public Event HideEmphChanged As EventHandler

    Public Property HideTags As Boolean
        Get
            RequestCallback(Me, "HideTags")
            Return _HideTags
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _HideTags) Then
                _HideTags = value
                RaiseEvent HideTagsChanged(Me, New EventArgs())
                ChangedCallback(Me, "HideTags")
            Else
                _HideTags = value
            End If
        End Set
    End Property
    Public Event HideTagsChanged As EventHandler

    Public Property ShowPeak As Boolean
        Get
            RequestCallback(Me, "ShowPeak")
            Return _ShowPeak
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _ShowPeak) Then
                _ShowPeak = value
                RaiseEvent ShowPeakChanged(Me, New EventArgs())
                ChangedCallback(Me, "ShowPeak")
            Else
                _ShowPeak = value
            End If
        End Set
    End Property
    Public Event ShowPeakChanged As EventHandler

    Public Property Volume As Integer
        Get
            RequestCallback(Me, "Volume")
            Return _Volume
        End Get
        Set(value As Integer)
            ' Starting from the default of 127, assigning 100 stores 100 and notifies. Assigning
            ' 127 again would only store it.
            If SettingsContainer.IsDirty(Of Integer)(value, _Volume) Then
                _Volume = value
                RaiseEvent VolumeChanged(Me, New EventArgs())
                ChangedCallback(Me, "Volume")
            Else
                _Volume = value
            End If
        End Set
    End Property
    Public Event VolumeChanged As EventHandler

    Public Property MouseSeek As Integer
        Get
            RequestCallback(Me, "MouseSeek")
            Return _MouseSeek
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _MouseSeek) Then
                _MouseSeek = value
                RaiseEvent MouseSeekChanged(Me, New EventArgs())
                ChangedCallback(Me, "MouseSeek")
            Else
                _MouseSeek = value
            End If
        End Set
    End Property
    Public Event MouseSeekChanged As EventHandler

    Public Property AutoScroll As Boolean
        Get
            RequestCallback(Me, "AutoScroll")
            Return _AutoScroll
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _AutoScroll) Then
                _AutoScroll = value
                RaiseEvent AutoScrollChanged(Me, New EventArgs())
                ChangedCallback(Me, "AutoScroll")
            Else
                _AutoScroll = value
            End If
        End Set
    End Property
    Public Event AutoScrollChanged As EventHandler

    Public Property AutoHL As Boolean
        Get
            RequestCallback(Me, "AutoHL")
            Return _AutoHL
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _AutoHL) Then
                _AutoHL = value
                RaiseEvent AutoHLChanged(Me, New EventArgs())
                ChangedCallback(Me, "AutoHL")
            Else
                _AutoHL = value
            End If
        End Set
    End Property
    Public Event AutoHLChanged As EventHandler
End Class
''' <summary>
''' Settings for SoX processing, kept as a PresetItem. Both constructors forward to the matching
''' PresetItem constructor.
''' </summary>
<[Serializable]>
<XMLSerializable>
Class SoxSettings
    Inherits PresetItem

    ''' <summary>
    ''' These default to single-threaded processing with a buffer length of 4096.
    ''' </summary>
    Private _SingleThreaded As Boolean = True
    Private _BufferLen As Integer = 4096
    ''' <summary>
    ''' In Visual Basic, field initializers run after the MyBase.New call in each constructor. So
    ''' these effect objects receive whatever PropertyNotify the base constructor has set up, which
    ''' includes the Notify passed to the second constructor. Their own changes do not pass through
    ''' this class's setters.
    ''' </summary>
    Public ReadOnly Channels As New SoxFX(Of Integer)(False, 1, PropertyNotify)
    ''' <summary>
    ''' The default equalizer string holds six bands written as SoX equalizer effects: centre
    ''' frequency, width, then gain. They sit at 40, 266, 800, 1748, 3205 and 5262 with width 1 and
    ''' gain 0, so the curve is flat.
    ''' </summary>
    Public ReadOnly Equalizer As New SoxFX(Of String)(False, " equalizer 40 1 0 equalizer 266 1 0 equalizer 800 1 0 equalizer 1748 1 0 equalizer 3205 1 0 equalizer 5262 1 0", PropertyNotify)
    ''' <summary>
    ''' Presets are separated by CRLF, and each one is a display name, a pipe, then the effect
    ''' string. The first preset repeats the flat default curve. "eq 001" cuts 40 by 10, 266 by 4,
    ''' 800 by 2, 1748 by 3 and 3205 by 1, and widens the top band to 2.9.
    ''' </summary>
    Private _EQPresets As String = "По умолчанию| equalizer 40 1 0 equalizer 266 1 0 equalizer 800 1 0 equalizer 1748 1 0 equalizer 3205 1 0 equalizer 5262 1 0" & vbCrLf & _
                                   "eq 001| equalizer 40 1 -10 equalizer 266 1 -4 equalizer 800 1 -2 equalizer 1748 1 -3 equalizer 3205 1 -1 equalizer 5262 2.9 0"
    Public ReadOnly InGain As New SoxFX(Of Integer)(False, 0, PropertyNotify)
    Public ReadOnly OutGain As New SoxFX(Of Integer)(False, 0, PropertyNotify)
    ''' <summary>
    ''' Arguments starts empty. Pattern below starts with six placeholders.
    ''' </summary>
    Private _Arguments As String = ""
    ''' <summary>
    ''' Resample is its own type rather than a SoxFX, but it is built with the same notifier.
    ''' </summary>
    Public ReadOnly Resample As New SoxResample(PropertyNotify)
    Public ReadOnly Reverb As New SoxFX(Of String)(False, "", PropertyNotify)
    ''' <summary>
    ''' Each line is one percent-delimited placeholder. The lines run resample, channels, input
    ''' gain, equalizer, reverb, output gain, giving the order in which the effect fragments are
    ''' meant to be laid out.
    ''' </summary>
    Private _Pattern As String = "%resample%" & vbCrLf & "%channels%" & vbCrLf & "%inputgain%" & vbCrLf & _
                                 "%equalizer%" & vbCrLf & "%reverb%" & vbCrLf & "%outputgain%"
    ''' <summary>
    ''' Mixer settings are a nested object that is shared through this read-only field. Replacing it
    ''' is not possible, only changing its members.
    ''' </summary>
    Public ReadOnly Mixer As New SoxMixerSettings(PropertyNotify)

    Sub New()
        MyBase.New()
    End Sub
    Sub New(Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub

    Public Property SingleThreaded As Boolean
        Get
            ' SoxSettings properties report reads and writes through RequestCallback and
            ' ChangedCallback in the same way as ReadSettings.
            RequestCallback(Me, "SingleThreaded")
            Return _SingleThreaded
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _SingleThreaded) Then
                _SingleThreaded = value
                RaiseEvent SingleThreadedChanged(Me, New EventArgs())
                ChangedCallback(Me, "SingleThreaded")
            Else
                _SingleThreaded = value
            End If
        End Set
    End Property
    Public Event SingleThreadedChanged As EventHandler

    Public Property BufferLen As Integer
        Get
            RequestCallback(Me, "BufferLen")
            Return _BufferLen
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _BufferLen) Then
                _BufferLen = value
                RaiseEvent BufferLenChanged(Me, New EventArgs())
                ChangedCallback(Me, "BufferLen")
            Else
                _BufferLen = value
            End If
        End Set
    End Property
    Public Event BufferLenChanged As EventHandler

    Public Property EQPresets As String
        Get
            RequestCallback(Me, "EQPresets")
            Return _EQPresets
        End Get
        Set(value As String)
            ' The whole preset list is one string, so editing a single preset means assigning the
            ' full text back. Only then do IsDirty, EQPresetsChanged and ChangedCallback see the
            ' change.
            If SettingsContainer.IsDirty(Of String)(value, _EQPresets) Then
                _EQPresets = value
                RaiseEvent EQPresetsChanged(Me, New EventArgs())
                ChangedCallback(Me, "EQPresets")
            Else
                _EQPresets = value
            End If
        End Set
    End Property
    Public Event EQPresetsChanged As EventHandler

    Public Property Arguments As String
        Get
            RequestCallback(Me, "Arguments")
            Return _Arguments
        End Get
        Set(value As String)
            ' String comparison is left to IsDirty, including how Nothing compares with the empty
            ' default.
            If SettingsContainer.IsDirty(Of String)(value, _Arguments) Then
                _Arguments = value
                RaiseEvent ArgumentsChanged(Me, New EventArgs())
                ChangedCallback(Me, "Arguments")
            Else
                _Arguments = value
            End If
        End Set
    End Property
    Public Event ArgumentsChanged As EventHandler

    Public Property Pattern As String
        Get
            RequestCallback(Me, "Pattern")
            Return _Pattern
        End Get
        Set(value As String)
            ' A new pattern is stored as given. Nothing here checks that it still contains the
            ' placeholders.
            If SettingsContainer.IsDirty(Of String)(value, _Pattern) Then
                _Pattern = value
                RaiseEvent PatternChanged(Me, New EventArgs())
                ChangedCallback(Me, "Pattern")
            Else
                _Pattern = value
            End If
        End Set
    End Property
    Public Event PatternChanged As EventHandler
End Class
End Namespace
