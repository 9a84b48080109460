' Holds the dictionary-editor options as one settings object. Each value sits in a private field
' with a default and is exposed through a property that goes through the PropertyNotify base
' class. Each getter first calls RequestCallback with the object and the property's name, then
' returns the field. Each setter asks SettingsContainer.IsDirty whether the incoming value counts
' as a change. If so, it stores the value, raises that property's own Changed event and then calls
' ChangedCallback with the name; if not, it stores the value silently.
Imports kbSettingsData

Namespace belvinia.kbSettingsElements

''' <summary>
''' Serializable lets the .NET runtime serialize the instance field by field, so the private backing
''' fields below, not the properties, carry the stored state, and renaming a field changes what is
''' written.
''' </summary>
<XMLSerializable>
<Serializable>
Class DicEdSettings
    Inherits PropertyNotify

    ''' <summary>
    ''' Every field is initialised inline, so a newly constructed object already holds the defaults
    ''' before anything is loaded; for example AutoSpeak reads False and FilterICase reads True
    ''' until a setter changes them.
    ''' </summary>
    Private _AutoSpeak As Boolean = False
    Private _DicFile As String = ""
    Private _Favorites As String = ""
    Private _FilterAlign As Int32 = 0
    Private _FilterCopy As Boolean = False
    Private _HideComments As Boolean = False
    Private _RegexHL As Boolean = False
    Private _FilterICase As Boolean = True
    Private _FilterNegative As Boolean = False
    ''' <summary>
    ''' The default preset list begins with a line break, so the text starts with an empty line.
    ''' Three lines follow, each a regular expression that opens with an inline (?#...) comment
    ''' group, which the .NET regex engine ignores when matching, and then the pattern itself. The
    ''' Cyrillic range А-я leaves out Ё and ё because they lie outside that run in Unicode, which is
    ''' why they are listed separately.
    ''' </summary>
    Private _FilterPresets As String = vbCrLf & "(?#Латиница)[A-Za-z]" & vbCrLf & "(?#Кириллица)[А-яЁё]" & vbCrLf & "(?#цифры)\d"
    Private _FilterRegEx As Boolean = True
    ''' <summary>
    ''' Each instance creates its own three Font objects at construction time; a later setter
    ''' replaces the reference rather than altering these objects.
    ''' </summary>
    Private _Font As Font = New Font("Microsoft Sans Serif", 10)
    Private _Font2 As Font = New Font("Lucida Console", 10)
    Private _DicTestFont As Font = New Font("Microsoft Sans Serif", 10)
    Private _SearchIn As Int32 = 0
    ''' <summary>
    ''' Speech pitch and speed both start at 100; the setters store any Int32 without a range check,
    ''' so enforcing bounds is left to whoever reads them.
    ''' </summary>
    Private _SpeakPitch As Int32 = 100
    Private _SpeakSpeed As Int32 = 100
    Private _HlPattern As String = ""
    Private _HlTextMode As String = ""
    Private _DicTestAuto As Boolean = True
    Private _PatternAutoSize As Boolean = True
    ''' <summary>
    ''' Single default of 0.5; it is the only non-integer numeric setting, and its setter compares
    ''' through IsDirty(Of Single).
    ''' </summary>
    Private _PatternResultSplitter As Single = 0.5F

    ''' <summary>
    ''' This is the only constructor: the notifier is passed straight to PropertyNotify, so every
    ''' instance is built with one and there is no parameterless form.
    ''' </summary>
    Sub New(ByVal Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub

    Property AutoSpeak As Boolean
        Get
            ' RequestCallback runs before the field is read on every access, including reads made
            ' from a Changed event handler, so whatever the base does with the request happens
            ' each time a value is read.
            RequestCallback(Me, "AutoSpeak")
            Return _AutoSpeak
        End Get
        Set(value As Boolean)
            ' IsDirty receives the new value first and the current field second; its result alone
            ' decides whether listeners hear about the assignment.
            If SettingsContainer.IsDirty(Of Boolean)(value, _AutoSpeak) Then
                ' The field is written before the event is raised, so a handler that reads
                ' AutoSpeak already sees the new value.
                _AutoSpeak = value
                RaiseEvent AutoSpeakChanged(Me, New EventArgs())
                ' ChangedCallback comes after the event, so per-property handlers run before the
                ' base class is told. The string must match the property name exactly, since it is
                ' the only link between the two.
                ChangedCallback(Me, "AutoSpeak")
            Else
                ' When IsDirty reports no change, the value is still stored, but no event is
                ' raised and ChangedCallback is not called, so that assignment is silent.
                _AutoSpeak = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' There is one event per property, each raised only from its own setter with an empty
    ''' EventArgs; handlers must read the property to learn the new value.
    ''' </summary>
    Event AutoSpeakChanged As EventHandler

    Property DicFile As String
        Get
            RequestCallback(Me, "DicFile")
            Return _DicFile
        End Get
        Set(value As String)
            If SettingsContainer.IsDirty(Of String)(value, _DicFile) Then
                _DicFile = value
                RaiseEvent DicFileChanged(Me, New EventArgs())
                ChangedCallback(Me, "DicFile")
            Else
                _DicFile = value
            End If
        End Set
    End Property
    Event DicFileChanged As EventHandler

    Property Favorites As String
        Get
            RequestCallback(Me, "Favorites")
            Return _Favorites
        End Get
        Set(value As String)
            If SettingsContainer.IsDirty(Of String)(value, _Favorites) Then
                _Favorites = value
                RaiseEvent FavoritesChanged(Me, New EventArgs())
                ChangedCallback(Me, "Favorites")
            Else
                _Favorites = value
            End If
        End Set
    End Property
    Event FavoritesChanged As EventHandler

    Property FilterAlign As Int32
        Get
            RequestCallback(Me, "FilterAlign")
            Return _FilterAlign
        End Get
        Set(value As Int32)
            ' FilterAlign is a plain Int32 with no range or enumeration check, so any number, for
            ' example -1, is stored and reported like any other change.
            If SettingsContainer.IsDirty(Of Int32)(value, _FilterAlign) Then
                _FilterAlign = value
                RaiseEvent FilterAlignChanged(Me, New EventArgs())
                ChangedCallback(Me, "FilterAlign")
            Else
                _FilterAlign = value
            End If
        End Set
    End Property
    Event FilterAlignChanged As EventHandler

    Property FilterCopy As Boolean
        Get
            RequestCallback(Me, "FilterCopy")
            Return _FilterCopy
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _FilterCopy) Then
                _FilterCopy = value
                RaiseEvent FilterCopyChanged(Me, New EventArgs())
                ChangedCallback(Me, "FilterCopy")
            Else
                _FilterCopy = value
            End If
        End Set
    End Property
    Event FilterCopyChanged As EventHandler

    Property HideComments As Boolean
        Get
            RequestCallback(Me, "HideComments")
            Return _HideComments
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _HideComments) Then
                _HideComments = value
                RaiseEvent HideCommentsChanged(Me, New EventArgs())
                ChangedCallback(Me, "HideComments")
            Else
                _HideComments = value
            End If
        End Set
    End Property
    Event HideCommentsChanged As EventHandler

    Property RegexHL As Boolean
        Get
            RequestCallback(Me, "RegexHL")
            Return _RegexHL
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _RegexHL) Then
                _RegexHL = value
                RaiseEvent RegexHLChanged(Me, New EventArgs())
                ChangedCallback(Me, "RegexHL")
            Else
                _RegexHL = value
            End If
        End Set
    End Property
    Event RegexHLChanged As EventHandler

    Property FilterICase As Boolean
        Get
            RequestCallback(Me, "FilterICase")
            Return _FilterICase
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _FilterICase) Then
                _FilterICase = value
                RaiseEvent FilterICaseChanged(Me, New EventArgs())
                ChangedCallback(Me, "FilterICase")
            Else
                _FilterICase = value
            End If
        End Set
    End Property
    Event FilterICaseChanged As EventHandler

    Property FilterNegative As Boolean
        Get
            RequestCallback(Me, "FilterNegative")
            Return _FilterNegative
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _FilterNegative) Then
                _FilterNegative = value
                RaiseEvent FilterNegativeChanged(Me, New EventArgs())
                ChangedCallback(Me, "FilterNegative")
            Else
                _FilterNegative = value
            End If
        End Set
    End Property
    Event FilterNegativeChanged As EventHandler

    Property FilterPresets As String
        Get
            RequestCallback(Me, "FilterPresets")
            Return _FilterPresets
        End Get
        Set(value As String)
            ' The whole preset list travels as one String, so editing a single preset line
            ' replaces the full text and fires one FilterPresetsChanged, not one per line.
            If SettingsContainer.IsDirty(Of String)(value, _FilterPresets) Then
                _FilterPresets = value
                RaiseEvent FilterPresetsChanged(Me, New EventArgs())
                ChangedCallback(Me, "FilterPresets")
            Else
                _FilterPresets = value
            End If
        End Set
    End Property
    Event FilterPresetsChanged As EventHandler

    Property FilterRegEx As Boolean
        Get
            RequestCallback(Me, "FilterRegEx")
            Return _FilterRegEx
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _FilterRegEx) Then
                _FilterRegEx = value
                RaiseEvent FilterRegExChanged(Me, New EventArgs())
                ChangedCallback(Me, "FilterRegEx")
            Else
                _FilterRegEx = value
            End If
        End Set
    End Property
    Event FilterRegExChanged As EventHandler

    Property Font As Font
        Get
            RequestCallback(Me, "Font")
            Return _Font
        End Get
        Set(value As Font)
            ' For Font values the else branch still assigns, so after any set the field holds the
            ' passed-in object even when IsDirty judged it equal to the old one.
            If SettingsContainer.IsDirty(Of Font)(value, _Font) Then
                _Font = value
                RaiseEvent FontChanged(Me, New EventArgs())
                ChangedCallback(Me, "Font")
            Else
                _Font = value
            End If
        End Set
    End Property
    Event FontChanged As EventHandler

    Property Font2 As Font
        Get
            RequestCallback(Me, "Font2")
            Return _Font2
        End Get
        Set(value As Font)
            If SettingsContainer.IsDirty(Of Font)(value, _Font2) Then
                _Font2 = value
                RaiseEvent Font2Changed(Me, New EventArgs())
                ChangedCallback(Me, "Font2")
            Else
                _Font2 = value
            End If
        End Set
    End Property
    Event Font2Changed As EventHandler

    Property DicTestFont As Font
        Get
            RequestCallback(Me, "DicTestFont")
            Return _DicTestFont
        End Get
        Set(value As Font)
            If SettingsContainer.IsDirty(Of Font)(value, _DicTestFont) Then
                _DicTestFont = value
                RaiseEvent DicTestFontChanged(Me, New EventArgs())
                ChangedCallback(Me, "DicTestFont")
            Else
                _DicTestFont = value
            End If
        End Set
    End Property
    Event DicTestFontChanged As EventHandler

    Property SearchIn As Int32
        Get
            RequestCallback(Me, "SearchIn")
            Return _SearchIn
        End Get
        Set(value As Int32)
            If SettingsContainer.IsDirty(Of Int32)(value, _SearchIn) Then
                _SearchIn = value
                RaiseEvent SearchInChanged(Me, New EventArgs())
                ChangedCallback(Me, "SearchIn")
            Else
                _SearchIn = value
            End If
        End Set
    End Property
    Event SearchInChanged As EventHandler

    Property SpeakPitch As Int32
        Get
            RequestCallback(Me, "SpeakPitch")
            Return _SpeakPitch
        End Get
        Set(value As Int32)
            If SettingsContainer.IsDirty(Of Int32)(value, _SpeakPitch) Then
                _SpeakPitch = value
                RaiseEvent SpeakPitchChanged(Me, New EventArgs())
                ChangedCallback(Me, "SpeakPitch")
            Else
                _SpeakPitch = value
            End If
        End Set
    End Property
    Event SpeakPitchChanged As EventHandler

    Property SpeakSpeed As Int32
        Get
            RequestCallback(Me, "SpeakSpeed")
            Return _SpeakSpeed
        End Get
        Set(value As Int32)
            ' Speed follows the same flow as pitch, so whether setting the same number twice, say
            ' 120 and then 120 again, fires SpeakSpeedChanged twice depends only on IsDirty's
            ' answer.
            If SettingsContainer.IsDirty(Of Int32)(value, _SpeakSpeed) Then
                _SpeakSpeed = value
                RaiseEvent SpeakSpeedChanged(Me, New EventArgs())
                ChangedCallback(Me, "SpeakSpeed")
            Else
                _SpeakSpeed = value
            End If
        End Set
    End Property
    Event SpeakSpeedChanged As EventHandler

    Property HlPattern As String
        Get
            RequestCallback(Me, "HlPattern")
            Return _HlPattern
        End Get
        Set(value As String)
            ' HlPattern and HlTextMode both start as empty strings and are independent; changing
            ' one never touches the other's field or event.
            If SettingsContainer.IsDirty(Of String)(value, _HlPattern) Then
                _HlPattern = value
                RaiseEvent HlPatternChanged(Me, New EventArgs())
                ChangedCallback(Me, "HlPattern")
            Else
                _HlPattern = value
            End If
        End Set
    End Property
    Event HlPatternChanged As EventHandler

    Property HlTextMode As String
        Get
            RequestCallback(Me, "HlTextMode")
            Return _HlTextMode
        End Get
        Set(value As String)
            If SettingsContainer.IsDirty(Of String)(value, _HlTextMode) Then
                _HlTextMode = value
                RaiseEvent HlTextModeChanged(Me, New EventArgs())
                ChangedCallback(Me, "HlTextMode")
            Else
                _HlTextMode = value
            End If
        End Set
    End Property
    Event HlTextModeChanged As EventHandler

    Property DicTestAuto As Boolean
        Get
            RequestCallback(Me, "DicTestAuto")
            Return _DicTestAuto
        End Get
        Set(value As Boolean)
            ' DicTestAuto and PatternAutoSize both default to True, so a new object starts with
            ' both turned on.
            If SettingsContainer.IsDirty(Of Boolean)(value, _DicTestAuto) Then
                _DicTestAuto = value
                RaiseEvent DicTestAutoChanged(Me, New EventArgs())
                ChangedCallback(Me, "DicTestAuto")
            Else
                _DicTestAuto = value
            End If
        End Set
    End Property
    Event DicTestAutoChanged As EventHandler

    Property PatternAutoSize As Boolean
        Get
            RequestCallback(Me, "PatternAutoSize")
            Return _PatternAutoSize
        End Get
        Set(value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _PatternAutoSize) Then
                _PatternAutoSize = value
                RaiseEvent PatternAutoSizeChanged(Me, New EventArgs())
                ChangedCallback(Me, "PatternAutoSize")
            Else
                _PatternAutoSize = value
            End If
        End Set
    End Property
    Event PatternAutoSizeChanged As EventHandler

    Property PatternResultSplitter As Single
        Get
            RequestCallback(Me, "PatternResultSplitter")
            Return _PatternResultSplitter
        End Get
        Set(value As Single)
            ' The Single comparison goes through IsDirty, so a splitter moved from 0.5 to
            ' 0.5000001 counts as a change only if IsDirty says so.
            If SettingsContainer.IsDirty(Of Single)(value, _PatternResultSplitter) Then
                _PatternResultSplitter = value
                RaiseEvent PatternResultSplitterChanged(Me, New EventArgs())
                ChangedCallback(Me, "PatternResultSplitter")
            Else
                _PatternResultSplitter = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the last per-property event; adding a new setting means repeating the whole field,
    ''' property, event and callback block, keeping the name strings in step with the property.
    ''' </summary>
    Event PatternResultSplitterChanged As EventHandler
End Class

End Namespace
