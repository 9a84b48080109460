' Holds the program's settings as a root object whose read-only fields are per-area setting groups
' and whose properties are scalar options. The root passes itself as the notifier to each group
' whose constructor takes one. Each scalar property's getter calls RequestCallback before
' returning its backing field. Its setter always stores the value, and only when
' SettingsContainer.IsDirty reports a change does it raise its own XxxChanged event and then
' ChangedCallback. LibSettings follows the same pattern for library options and adds a
' column-width array that rejects short input.
Imports System.ComponentModel

Namespace belvinia
''' <summary>
''' Settings for the program
''' </summary>
''' <remarks>Elements of type "kbScript.ISettingsElement" (like ListOfStrings or WordStatistics) should be defined as ReadOnly as they have to be CREATED only once. Otherwise their event handlers have to be purged.</remarks>
<Serializable, XMLSerializable(RootElementName:="settings")> Friend Class kbSettings
    Implements iPropertyNotify

    ''' <summary>
    ''' Values of TTS.API. 0 is the .NET speech layer, whose text is SSML (the older kbTTS layout
    ''' picker tests API = 0 for SSML).
    ''' </summary>
    Friend Enum enAPILayer
        SAPI4 = 0
    End Enum

    ''' <summary>
    ''' Raised by RequestCallback, so it fires on every property read while FireEvents is True. The
    ''' sender is whatever object was passed to RequestCallback; for this class's own getters that
    ''' is Me, and e carries the property name.
    ''' </summary>
    Public Event PropertyRequested(ByVal sender As Object, ByVal e As PropertyNotifyEventArgs)
    ''' <summary>
    ''' Raised by ChangedCallback after a setter has already stored its new value. Handlers that
    ''' read the property back therefore see the updated value.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyNotifyEventArgs)
    ''' <summary>
    ''' Setting this to False silences only PropertyRequested and PropertyChanged. Per-property
    ''' events such as VersionChanged still fire, because the setters raise them directly rather
    ''' than through the callbacks. EditorBrowsable Advanced hides the property from default
    ''' IntelliSense listings.
    ''' </summary>
    <ComponentModel.EditorBrowsable(ComponentModel.editorBrowsableState.Advanced)> Friend Property FireEvents As Boolean = True

    ''' <summary>
    ''' Implements the iPropertyNotify read notification by turning it into PropertyRequested. It is
    ''' public, so code other than this class's getters can also raise the event through it.
    ''' </summary>
    Public Sub RequestCallback(ByVal sender As Object, ByVal RequestedPropertyName As String) Implements iPropertyNotify.RequestCallback
        If FireEvents Then RaiseEvent PropertyRequested(sender, New PropertyNotifyEventArgs(RequestedPropertyName))
    End Sub
    ''' <summary>
    ''' Counterpart for writes. Each setter here calls it only after storing the field and raising
    ''' its own Changed event, so PropertyChanged is always the last notification of a write.
    ''' </summary>
    Public Sub ChangedCallback(ByVal sender As Object, ByVal RequestedPropertyName As String) Implements iPropertyNotify.ChangedCallback
        If FireEvents Then RaiseEvent PropertyChanged(sender, New PropertyNotifyEventArgs(RequestedPropertyName))
    End Sub
    ''' <summary>
    ''' Returns Me typed as iPropertyNotify so the field initializers below can pass this instance
    ''' to the groups. Me is already usable while field initializers run during construction.
    ''' </summary>
    Private ReadOnly Property PropertyNotify As iPropertyNotify
        Get
            Return Me
        End Get
    End Property


    'none-UI-bound elements
    Public ReadOnly Audio As New kbSettingsElements.AudioSettings(PropertyNotify)
    ''' <summary>
    ''' Initializers run in declaration order during construction, so Audio is built first, then TTS
    ''' and the rest. Each of these groups receives this same instance as its notifier.
    ''' </summary>
    Public ReadOnly TTS As New kbSettingsElements.TTSsettings(PropertyNotify)
    Public ReadOnly Import As New kbSettingsElements.Importsettings(PropertyNotify)
    ''' <summary>
    ''' The only group built without a notifier argument, so this object is never handed to it
    ''' through its constructor.
    ''' </summary>
    Public ReadOnly Forms As New kbSettingsElements.FormsSettings
    Public ReadOnly DicAn As New kbSettingsElements.DicAnSettings(PropertyNotify)
    Public ReadOnly Dic As New kbSettingsElements.DicSettings(PropertyNotify)
    Public ReadOnly DicEd As New kbSettingsElements.DicEdSettings(PropertyNotify)
    Public ReadOnly ProjView As New kbSettingsElements.ProjViewSettings(PropertyNotify)
    Public ReadOnly Library As New kbSettingsElements.LibSettings(PropertyNotify)
    Public ReadOnly Write As New kbSettingsElements.WriteSettings(PropertyNotify)
    Public ReadOnly Performance As New kbSettingsElements.PerfSettings(PropertyNotify)
    Public ReadOnly Read As New kbSettingsElements.ReadSettings(PropertyNotify)
    Public ReadOnly Images As New kbSettingsElements.ImagesSettings(PropertyNotify)

    'none UI-bound
    Private _Version As String = "0.0.0.0"
    Public Property Version As String
        Get
            RequestCallback(Me, "Version")
            Return _Version
        End Get
        Set(ByVal value As String)
            ' The comparison uses the backing field rather than the property, so a write never
            ' triggers RequestCallback or PropertyRequested.
            If SettingsContainer.IsDirty(Of String)(value, _Version) Then
                _Version = value
                ' The field is assigned before the event, so VersionChanged handlers that read
                ' Version get the new value; that read itself raises PropertyRequested.
                RaiseEvent VersionChanged(Me, New EventArgs())
                ChangedCallback(Me, "Version")
            Else
                ' When IsDirty reports no change, the value is still stored, but neither
                ' VersionChanged nor ChangedCallback fires.
                _Version = value
            End If
        End Set
    End Property
    Public Event VersionChanged As EventHandler

    Private _AutoUpdate As Integer = 1
    ''' <summary>
    ''' Defaults to 1. The setter does no range check, so any Integer is stored; this holds for
    ''' every Integer option in this document.
    ''' </summary>
    Public Property AutoUpdate As Integer
        Get
            RequestCallback(Me, "AutoUpdate")
            Return _AutoUpdate
        End Get
        Set(ByVal value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _AutoUpdate) Then
                _AutoUpdate = value
                RaiseEvent AutoUpdateChanged(Me, New EventArgs())
                ChangedCallback(Me, "AutoUpdate")
            Else
                _AutoUpdate = value
            End If
        End Set
    End Property
    Public Event AutoUpdateChanged As EventHandler

    Private _CompressText As Boolean = False
    Public Property CompressText As Boolean
        Get
            RequestCallback(Me, "CompressText")
            Return _CompressText
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _CompressText) Then
                _CompressText = value
                RaiseEvent CompressTextChanged(Me, New EventArgs())
                ChangedCallback(Me, "CompressText")
            Else
                _CompressText = value
            End If
        End Set
    End Property
    Public Event CompressTextChanged As EventHandler

    Private _HideToTray As Boolean = False
    Public Property HideToTray As Boolean
        Get
            RequestCallback(Me, "HideToTray")
            Return _HideToTray
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _HideToTray) Then
                _HideToTray = value
                RaiseEvent HideToTrayChanged(Me, New EventArgs())
                ChangedCallback(Me, "HideToTray")
            Else
                _HideToTray = value
            End If
        End Set
    End Property
    Public Event HideToTrayChanged As EventHandler

    Private _LastDir As String = ""
    Public Property LastDir As String
        Get
            RequestCallback(Me, "LastDir")
            Return _LastDir
        End Get
        Set(ByVal value As String)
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

    ''' <summary>
    ''' Has no initializer, so it holds DateTime.MinValue until assigned. The setter compares values
    ''' with IsDirty(Of DateTime), matching the property type as every setter here does.
    ''' </summary>
    Private _LastUpdateCheck As DateTime
    Public Property LastUpdateCheck As DateTime
        Get
            RequestCallback(Me, "LastUpdateCheck")
            Return _LastUpdateCheck
        End Get
        Set(ByVal value As DateTime)
            If SettingsContainer.IsDirty(Of DateTime)(value, _LastUpdateCheck) Then
                _LastUpdateCheck = value
                RaiseEvent LastUpdateCheckChanged(Me, New EventArgs())
                ChangedCallback(Me, "LastUpdateCheck")
            Else
                _LastUpdateCheck = value
            End If
        End Set
    End Property
    Public Event LastUpdateCheckChanged As EventHandler

    ''' <summary>
    ''' ShowInTray and TrayNotify default to True, while HideToTray defaults to False. The three are
    ''' stored independently, and no setter here adjusts one when another changes.
    ''' </summary>
    Private _ShowInTray As Boolean = True
    Public Property ShowInTray As Boolean
        Get
            RequestCallback(Me, "ShowInTray")
            Return _ShowInTray
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _ShowInTray) Then
                _ShowInTray = value
                RaiseEvent ShowInTrayChanged(Me, New EventArgs())
                ChangedCallback(Me, "ShowInTray")
            Else
                _ShowInTray = value
            End If
        End Set
    End Property
    Public Event ShowInTrayChanged As EventHandler

    Private _TrayNotify As Boolean = True
    Public Property TrayNotify As Boolean
        Get
            RequestCallback(Me, "TrayNotify")
            Return _TrayNotify
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _TrayNotify) Then
                _TrayNotify = value
                RaiseEvent TrayNotifyChanged(Me, New EventArgs())
                ChangedCallback(Me, "TrayNotify")
            Else
                _TrayNotify = value
            End If
        End Set
    End Property
    Public Event TrayNotifyChanged As EventHandler

    Private _Stats As Integer = 1
    ''' <summary>
    ''' Defaults to 1 and follows the same store-then-notify order as the other options.
    ''' </summary>
    Public Property Stats As Integer
        Get
            RequestCallback(Me, "Stats")
            Return _Stats
        End Get
        Set(ByVal value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _Stats) Then
                _Stats = value
                RaiseEvent StatsChanged(Me, New EventArgs())
                ChangedCallback(Me, "Stats")
            Else
                _Stats = value
            End If
        End Set
    End Property
    Public Event StatsChanged As EventHandler

    Private _Presetname As String = ""
    Public Property Presetname As String
        Get
            RequestCallback(Me, "Presetname")
            Return _Presetname
        End Get
        Set(ByVal value As String)
            If SettingsContainer.IsDirty(Of String)(value, _Presetname) Then
                _Presetname = value
                RaiseEvent PresetnameChanged(Me, New EventArgs())
                ChangedCallback(Me, "Presetname")
            Else
                _Presetname = value
            End If
        End Set
    End Property
    Public Event PresetnameChanged As EventHandler
End Class
End Namespace

Namespace belvinia.kbSettingsElements
''' <summary>
''' LibSettings declares its own Changed events but calls RequestCallback and ChangedCallback
''' without defining them, so those come from its base class PropertyNotify.
''' </summary>
<Serializable, XMLSerializable> Friend Class LibSettings
    Inherits PropertyNotify
    Public Sub New(ByVal Notify As iPropertyNotify)
        ' Passes the notifier straight to the base constructor. kbSettings supplies itself here
        ' when it creates its Library field.
        MyBase.New(Notify)
    End Sub

    ''' <summary>
    ''' Six default entries, summing to 0.97. The same literal is repeated in the getter, so both
    ''' must be changed together.
    ''' </summary>
    Private _ColumnWidth As Single() = New Single() {0.17, 0.16, 0.16, 0.16, 0.16, 0.16}
    ''' <summary>
    ''' Unlike every other property in this document, ColumnWidth calls neither callback and has no
    ''' Changed event. Width changes therefore notify no listener.
    ''' </summary>
    Public Property ColumnWidth As Single()
        Get
            ' Repairs the stored array on read if it is missing or too short. An array of length
            ' 4, for example, is replaced by the six defaults, so callers can always index 0 to 5.
            If _ColumnWidth Is Nothing OrElse _ColumnWidth.Length < 6 Then
                _ColumnWidth = New Single() {0.17, 0.16, 0.16, 0.16, 0.16, 0.16}
            End If
            ' Returns the stored array itself, not a copy, so writing to an element of the result
            ' changes the setting directly and raises no event.
            Return _ColumnWidth
        End Get
        Set(ByVal value As Single())
            ' Nothing, or an array with fewer than six entries, is ignored without error and the
            ' previous widths stay. Longer arrays are kept whole, so seven entries stay seven.
            If value IsNot Nothing AndAlso value.Length >= 6 Then
                ' Stores a copy, so later edits to the caller's array do not alter the setting.
                ' Single is a value type, so Clone copies every width.
                _ColumnWidth = CType(value.Clone(), Single())
            End If
        End Set
    End Property

    Private _ShowAuthor As Boolean = True
    ''' <summary>
    ''' Defaults to True, like ShowSequence below. The sender passed to RequestCallback and
    ''' ChangedCallback is this LibSettings instance, not the root kbSettings.
    ''' </summary>
    Public Property ShowAuthor As Boolean
        Get
            RequestCallback(Me, "ShowAuthor")
            Return _ShowAuthor
        End Get
        Set(ByVal value As Boolean)
            ' Same order as in kbSettings: the field is written first, then ShowAuthorChanged,
            ' then ChangedCallback.
            If SettingsContainer.IsDirty(Of Boolean)(value, _ShowAuthor) Then
                _ShowAuthor = value
                RaiseEvent ShowAuthorChanged(Me, New EventArgs())
                ChangedCallback(Me, "ShowAuthor")
            Else
                _ShowAuthor = value
            End If
        End Set
    End Property
    Public Event ShowAuthorChanged As EventHandler

    Private _ShowSequence As Boolean = True
    Public Property ShowSequence As Boolean
        Get
            RequestCallback(Me, "ShowSequence")
            Return _ShowSequence
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _ShowSequence) Then
                _ShowSequence = value
                RaiseEvent ShowSequenceChanged(Me, New EventArgs())
                ChangedCallback(Me, "ShowSequence")
            Else
                _ShowSequence = value
            End If
        End Set
    End Property
    Public Event ShowSequenceChanged As EventHandler

    Private _ShowCreated As Boolean = False
    ''' <summary>
    ''' ShowCreated and ShowModified both default to False and are stored independently of each
    ''' other.
    ''' </summary>
    Public Property ShowCreated As Boolean
        Get
            RequestCallback(Me, "ShowCreated")
            Return _ShowCreated
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _ShowCreated) Then
                _ShowCreated = value
                RaiseEvent ShowCreatedChanged(Me, New EventArgs())
                ChangedCallback(Me, "ShowCreated")
            Else
                _ShowCreated = value
            End If
        End Set
    End Property
    Public Event ShowCreatedChanged As EventHandler

    Private _ShowModified As Boolean = False
    Public Property ShowModified As Boolean
        Get
            RequestCallback(Me, "ShowModified")
            Return _ShowModified
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _ShowModified) Then
                _ShowModified = value
                RaiseEvent ShowModifiedChanged(Me, New EventArgs())
                ChangedCallback(Me, "ShowModified")
            Else
                _ShowModified = value
            End If
        End Set
    End Property
    Public Event ShowModifiedChanged As EventHandler

    Private _Sort As Integer = 0
    ''' <summary>
    ''' Defaults to 0. Any Integer is accepted without a range check.
    ''' </summary>
    Public Property Sort As Integer
        Get
            RequestCallback(Me, "Sort")
            Return _Sort
        End Get
        Set(ByVal value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _Sort) Then
                _Sort = value
                RaiseEvent SortChanged(Me, New EventArgs())
                ChangedCallback(Me, "Sort")
            Else
                _Sort = value
            End If
        End Set
    End Property
    Public Event SortChanged As EventHandler

    Private _ShowFilter As Boolean = False
    Public Property ShowFilter As Boolean
        Get
            RequestCallback(Me, "ShowFilter")
            Return _ShowFilter
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _ShowFilter) Then
                _ShowFilter = value
                RaiseEvent ShowFilterChanged(Me, New EventArgs())
                ChangedCallback(Me, "ShowFilter")
            Else
                _ShowFilter = value
            End If
        End Set
    End Property
    Public Event ShowFilterChanged As EventHandler

    Private _AdvDraw As Boolean = True
    Public Property AdvDraw As Boolean
        Get
            RequestCallback(Me, "AdvDraw")
            Return _AdvDraw
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _AdvDraw) Then
                _AdvDraw = value
                RaiseEvent AdvDrawChanged(Me, New EventArgs())
                ChangedCallback(Me, "AdvDraw")
            Else
                _AdvDraw = value
            End If
        End Set
    End Property
    Public Event AdvDrawChanged As EventHandler

    Private _MenuDisplay As Integer = 2
    ''' <summary>
    ''' Defaults to 2. As with Sort, no check limits which values are stored.
    ''' </summary>
    Public Property MenuDisplay As Integer
        Get
            RequestCallback(Me, "MenuDisplay")
            Return _MenuDisplay
        End Get
        Set(ByVal value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _MenuDisplay) Then
                _MenuDisplay = value
                RaiseEvent MenuDisplayChanged(Me, New EventArgs())
                ChangedCallback(Me, "MenuDisplay")
            Else
                _MenuDisplay = value
            End If
        End Set
    End Property
    Public Event MenuDisplayChanged As EventHandler

    Private _ShowStatPanel As Boolean = False
    Public Property ShowStatPanel As Boolean
        Get
            RequestCallback(Me, "ShowStatPanel")
            Return _ShowStatPanel
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _ShowStatPanel) Then
                _ShowStatPanel = value
                RaiseEvent ShowStatPanelChanged(Me, New EventArgs())
                ChangedCallback(Me, "ShowStatPanel")
            Else
                _ShowStatPanel = value
            End If
        End Set
    End Property
    Public Event ShowStatPanelChanged As EventHandler

    Private _ToolBarProjBtn As Boolean = False
    ''' <summary>
    ''' Defaults to False. Its event and callback follow the same store-then-notify order as the
    ''' other options.
    ''' </summary>
    Public Property ToolBarProjBtn As Boolean
        Get
            RequestCallback(Me, "ToolBarProjBtn")
            Return _ToolBarProjBtn
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _ToolBarProjBtn) Then
                _ToolBarProjBtn = value
                RaiseEvent ToolBarProjBtnChanged(Me, New EventArgs())
                ChangedCallback(Me, "ToolBarProjBtn")
            Else
                _ToolBarProjBtn = value
            End If
        End Set
    End Property
    Public Event ToolBarProjBtnChanged As EventHandler

    Private _WriteStopAction As Integer = 0
    ''' <summary>
    ''' Defaults to 0. When IsDirty reports no change, the value is still stored but nothing fires.
    ''' </summary>
    Public Property WriteStopAction As Integer
        Get
            RequestCallback(Me, "WriteStopAction")
            Return _WriteStopAction
        End Get
        Set(ByVal value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _WriteStopAction) Then
                _WriteStopAction = value
                RaiseEvent WriteStopActionChanged(Me, New EventArgs())
                ChangedCallback(Me, "WriteStopAction")
            Else
                ' This branch keeps stored state equal to the last value written, even when no
                ' notification is raised.
                _WriteStopAction = value
            End If
        End Set
    End Property
    Public Event WriteStopActionChanged As EventHandler
End Class

End Namespace
