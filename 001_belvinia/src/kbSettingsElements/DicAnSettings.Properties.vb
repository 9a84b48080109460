' Holds the dictionary analyser's settings as properties, each backed by a private field with an
' inline default. Every getter calls the inherited RequestCallback with the property's name before
' returning the field. Every setter stores the value, and only when SettingsContainer.IsDirty
' reports a change does it raise that property's own Changed event and then call the inherited
' ChangedCallback with the same name. Listeners can therefore follow one setting through its typed
' event, or follow all of them through the name-based callbacks of the PropertyNotify base.
Namespace belvinia.kbSettingsElements
Partial Class DicAnSettings
    Inherits PropertyNotify
    ''' <summary>
    ''' The backing fields start with their inline defaults and keep them until a setter runs;
    ''' writing a field directly skips both the event and the callback.
    ''' </summary>
    Private _AddApply As Boolean = True
    Public Event AddApplyChanged As EventHandler
    Public Property AddApply As Boolean
        Get
            ' The property name is passed as plain text, so renaming a property also means
            ' changing this string and the one given to ChangedCallback, or the base class will
            ' receive a name that no longer matches.
            RequestCallback(Me, "AddApply")
            Return _AddApply
        End Get
        Set(ByVal value As Boolean)
            ' IsDirty receives the new value first and the current field second; its result
            ' decides only whether anyone is notified, not whether the value is stored.
            If SettingsContainer.IsDirty(value, _AddApply) Then
                ' The field is written before the event fires, so a handler that reads AddApply
                ' sees the new value, and that read goes through the getter and so calls
                ' RequestCallback again.
                _AddApply = value
                RaiseEvent AddApplyChanged(Me, New EventArgs)
                ' The name-based callback comes after the typed event, so subscribers to
                ' AddApplyChanged run before the base class is told of the change.
                ChangedCallback(Me, "AddApply")
            Else
                ' Both branches store the value, so after any set the field holds exactly what was
                ' passed, even when IsDirty reports no change.
                _AddApply = value
            End If
        End Set
    End Property
    Private _AddHide As Boolean = False
    Public Event AddHideChanged As EventHandler
    Public Property AddHide As Boolean
        Get
            RequestCallback(Me, "AddHide")
            Return _AddHide
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _AddHide) Then
                _AddHide = value
                RaiseEvent AddHideChanged(Me, New EventArgs)
                ChangedCallback(Me, "AddHide")
            Else
                _AddHide = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each Boolean property below repeats the AddApply pattern and differs only in its name, its
    ''' event and its default.
    ''' </summary>
    Private _AutoDicFilter As Boolean = False
    Public Event AutoDicFilterChanged As EventHandler
    Public Property AutoDicFilter As Boolean
        Get
            RequestCallback(Me, "AutoDicFilter")
            Return _AutoDicFilter
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _AutoDicFilter) Then
                _AutoDicFilter = value
                RaiseEvent AutoDicFilterChanged(Me, New EventArgs)
                ChangedCallback(Me, "AutoDicFilter")
            Else
                _AutoDicFilter = value
            End If
        End Set
    End Property
    Private _AutoSpeak As Boolean = True
    Public Event AutoSpeakChanged As EventHandler
    Public Property AutoSpeak As Boolean
        Get
            RequestCallback(Me, "AutoSpeak")
            Return _AutoSpeak
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _AutoSpeak) Then
                _AutoSpeak = value
                RaiseEvent AutoSpeakChanged(Me, New EventArgs)
                ChangedCallback(Me, "AutoSpeak")
            Else
                _AutoSpeak = value
            End If
        End Set
    End Property
    Private _FilterICase As Boolean = False
    Public Event FilterICaseChanged As EventHandler
    Public Property FilterICase As Boolean
        Get
            RequestCallback(Me, "FilterICase")
            Return _FilterICase
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _FilterICase) Then
                _FilterICase = value
                RaiseEvent FilterICaseChanged(Me, New EventArgs)
                ChangedCallback(Me, "FilterICase")
            Else
                _FilterICase = value
            End If
        End Set
    End Property
    Private _FilterLat As Boolean = False
    Public Event FilterLatChanged As EventHandler
    Public Property FilterLat As Boolean
        Get
            RequestCallback(Me, "FilterLat")
            Return _FilterLat
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _FilterLat) Then
                _FilterLat = value
                RaiseEvent FilterLatChanged(Me, New EventArgs)
                ChangedCallback(Me, "FilterLat")
            Else
                _FilterLat = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' FilterNames starts True, unlike most of the other filter switches, which start False.
    ''' </summary>
    Private _FilterNames As Boolean = True
    Public Event FilterNamesChanged As EventHandler
    Public Property FilterNames As Boolean
        Get
            RequestCallback(Me, "FilterNames")
            Return _FilterNames
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _FilterNames) Then
                _FilterNames = value
                RaiseEvent FilterNamesChanged(Me, New EventArgs)
                ChangedCallback(Me, "FilterNames")
            Else
                _FilterNames = value
            End If
        End Set
    End Property
    Private _FilterNegative As Boolean = False
    Public Event FilterNegativeChanged As EventHandler
    Public Property FilterNegative As Boolean
        Get
            RequestCallback(Me, "FilterNegative")
            Return _FilterNegative
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _FilterNegative) Then
                _FilterNegative = value
                RaiseEvent FilterNegativeChanged(Me, New EventArgs)
                ChangedCallback(Me, "FilterNegative")
            Else
                _FilterNegative = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Regex presets, one per line with a label in an inline (?#...) comment: Latin letters,
    ''' Cyrillic letters, and digits. The string begins with a line break, so splitting it on vbCrLf
    ''' gives an empty first entry and then these three patterns. The Cyrillic class adds Ё and ё
    ''' separately because they fall outside the А-я range.
    ''' </summary>
    Private _FilterPresets As String = vbCrLf & "(?#Латиница)[A-Za-z]" & vbCrLf & "(?#Кириллица)[А-яЁё]" & vbCrLf & "(?#цифры)\d"
    Public Event FilterPresetsChanged As EventHandler
    Public Property FilterPresets As String
        Get
            RequestCallback(Me, "FilterPresets")
            Return _FilterPresets
        End Get
        Set(ByVal value As String)
            ' A Nothing value is not rejected here; it is passed to IsDirty and then stored in
            ' either branch.
            If SettingsContainer.IsDirty(value, _FilterPresets) Then
                _FilterPresets = value
                RaiseEvent FilterPresetsChanged(Me, New EventArgs)
                ChangedCallback(Me, "FilterPresets")
            Else
                _FilterPresets = value
            End If
        End Set
    End Property
    Private _FilterRegEx As Boolean = True
    Public Event FilterRegExChanged As EventHandler
    Public Property FilterRegEx As Boolean
        Get
            RequestCallback(Me, "FilterRegEx")
            Return _FilterRegEx
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _FilterRegEx) Then
                _FilterRegEx = value
                RaiseEvent FilterRegExChanged(Me, New EventArgs)
                ChangedCallback(Me, "FilterRegEx")
            Else
                _FilterRegEx = value
            End If
        End Set
    End Property
    Private _FindRoot As Boolean = True
    Public Event FindRootChanged As EventHandler
    Public Property FindRoot As Boolean
        Get
            RequestCallback(Me, "FindRoot")
            Return _FindRoot
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _FindRoot) Then
                _FindRoot = value
                RaiseEvent FindRootChanged(Me, New EventArgs)
                ChangedCallback(Me, "FindRoot")
            Else
                _FindRoot = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each instance builds its own Font object; the ! suffix makes 8.25 a Single, the type the
    ''' Font constructor takes for its size.
    ''' </summary>
    Private _Font As Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Public Event FontChanged As EventHandler
    Public Property Font As Font
        Get
            RequestCallback(Me, "Font")
            Return _Font
        End Get
        Set(ByVal value As Font)
            ' Font is a reference type, so whether two separate Font objects with the same family
            ' and size count as a change depends on IsDirty, not on this setter.
            If SettingsContainer.IsDirty(value, _Font) Then
                _Font = value
                RaiseEvent FontChanged(Me, New EventArgs)
                ChangedCallback(Me, "Font")
            Else
                _Font = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The default comes from the system WindowText colour, not from fixed ARGB values.
    ''' </summary>
    Private _ForeColor As System.Drawing.Color = Color.FromKnownColor(KnownColor.WindowText)
    Public Event ForeColorChanged As EventHandler
    Public Property ForeColor As System.Drawing.Color
        Get
            RequestCallback(Me, "ForeColor")
            Return _ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            If SettingsContainer.IsDirty(value, _ForeColor) Then
                _ForeColor = value
                RaiseEvent ForeColorChanged(Me, New EventArgs)
                ChangedCallback(Me, "ForeColor")
            Else
                _ForeColor = value
            End If
        End Set
    End Property
    Private _HideMatch As Boolean = False
    Public Event HideMatchChanged As EventHandler
    Public Property HideMatch As Boolean
        Get
            RequestCallback(Me, "HideMatch")
            Return _HideMatch
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _HideMatch) Then
                _HideMatch = value
                RaiseEvent HideMatchChanged(Me, New EventArgs)
                ChangedCallback(Me, "HideMatch")
            Else
                _HideMatch = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The highlight colour starts as the named colour Red.
    ''' </summary>
    Private _HlColor As System.Drawing.Color = Color.Red
    Public Event HlColorChanged As EventHandler
    Public Property HlColor As System.Drawing.Color
        Get
            RequestCallback(Me, "HlColor")
            Return _HlColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            If SettingsContainer.IsDirty(value, _HlColor) Then
                _HlColor = value
                RaiseEvent HlColorChanged(Me, New EventArgs)
                ChangedCallback(Me, "HlColor")
            Else
                _HlColor = value
            End If
        End Set
    End Property
    Private _HotTrack As Boolean = True
    Public Event HotTrackChanged As EventHandler
    Public Property HotTrack As Boolean
        Get
            RequestCallback(Me, "HotTrack")
            Return _HotTrack
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _HotTrack) Then
                _HotTrack = value
                RaiseEvent HotTrackChanged(Me, New EventArgs)
                ChangedCallback(Me, "HotTrack")
            Else
                _HotTrack = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' This size is held as text, not as a number, so readers must parse it, and a setter call with
    ''' text that is not a number is stored without any check here.
    ''' </summary>
    Private _MaxListSize As String = "0"
    Public Event MaxListSizeChanged As EventHandler
    Public Property MaxListSize As String
        Get
            RequestCallback(Me, "MaxListSize")
            Return _MaxListSize
        End Get
        Set(ByVal value As String)
            If SettingsContainer.IsDirty(value, _MaxListSize) Then
                _MaxListSize = value
                RaiseEvent MaxListSizeChanged(Me, New EventArgs)
                ChangedCallback(Me, "MaxListSize")
            Else
                _MaxListSize = value
            End If
        End Set
    End Property
    Private _PinWindow As Boolean = True
    Public Event PinWindowChanged As EventHandler
    Public Property PinWindow As Boolean
        Get
            RequestCallback(Me, "PinWindow")
            Return _PinWindow
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _PinWindow) Then
                _PinWindow = value
                RaiseEvent PinWindowChanged(Me, New EventArgs)
                ChangedCallback(Me, "PinWindow")
            Else
                _PinWindow = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Whether the analyser shows the context window of the selected word.
    ''' </summary>
    Private _ShowContext As Boolean = False
    ''' <summary>
    ''' The event and the callback follow the same order as in the other setters: field first, then
    ''' the event, then ChangedCallback.
    ''' </summary>
    Public Event ShowContextChanged As EventHandler
    Public Property ShowContext As Boolean
        Get
            RequestCallback(Me, "ShowContext")
            Return _ShowContext
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _ShowContext) Then
                _ShowContext = value
                RaiseEvent ShowContextChanged(Me, New EventArgs)
                ChangedCallback(Me, "ShowContext")
            Else
                _ShowContext = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The string holds name and pattern pairs separated by tab characters, and it ends with a tab.
    ''' Split on Chr(9), it gives the label, then the pattern, then an empty last entry. The pattern
    ''' matches words of two or more capital Cyrillic letters, or one to five Cyrillic letters
    ''' followed by a period.
    ''' </summary>
    Private _Presets As String = "Аббревиатуры и сокращения" & Chr(9) & "\b[А-Я]{2,}\b|\b[А-Яа-я]{1,5}\.\b" & Chr(9)
    Public Event PresetsChanged As EventHandler
    Public Property Presets As String
        Get
            RequestCallback(Me, "Presets")
            Return _Presets
        End Get
        Set(ByVal value As String)
            ' As with FilterPresets, the whole string is compared and replaced, so editing one
            ' preset means setting the entire text again.
            If SettingsContainer.IsDirty(value, _Presets) Then
                _Presets = value
                RaiseEvent PresetsChanged(Me, New EventArgs)
                ChangedCallback(Me, "Presets")
            Else
                _Presets = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the last setting in the class, and it uses the same get and set pattern as the
    ''' others; its default is False.
    ''' </summary>
    Private _StaticExcFilter As Boolean = False
    Public Event StaticExcFilterChanged As EventHandler
    Public Property StaticExcFilter As Boolean
        Get
            RequestCallback(Me, "StaticExcFilter")
            Return _StaticExcFilter
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(value, _StaticExcFilter) Then
                _StaticExcFilter = value
                RaiseEvent StaticExcFilterChanged(Me, New EventArgs)
                ChangedCallback(Me, "StaticExcFilter")
            Else
                _StaticExcFilter = value
            End If
        End Set
    End Property
End Class
End Namespace
