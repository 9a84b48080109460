' Stores view and search options: a font, a mode number, four style strings, search-box alignment,
' dictionary panel orientation and splitter position, match scope and an auto-search flag. Each
' getter reports the read through RequestCallback with the property's name and then returns the
' private field. Each setter compares with SettingsContainer.IsDirty and assigns the field in both
' outcomes. Only when IsDirty returns True does it raise its own Changed event and then call
' ChangedCallback. No setter here clamps or validates, so the ranges named in the summaries are
' not enforced by this class. System.Drawing is imported for the Font type.
Imports System.Drawing

Namespace belvinia.kbSettingsElements
<Serializable()>
<XMLSerializable()>
Friend Class ProjViewSettings
    Inherits PropertyNotify

    ''' <summary>
    ''' The notifier is passed straight to the PropertyNotify base constructor, and this class keeps
    ''' no reference of its own.
    ''' </summary>
    Sub New(Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub

    ''' <summary>
    ''' Each settings object creates its own Font instance as the default. The setter stores the
    ''' reference it is given, so the caller's Font object becomes the stored one.
    ''' </summary>
    Private _Font As Font = New Font("Microsoft Sans Serif", 8.25!)
    Public Property Font As Font
        Get
            ' Every read first calls RequestCallback with the property's name, so the base is told
            ' of the read before the value is returned. This includes reads made from inside event
            ' handlers.
            RequestCallback(Me, NameOf(Font))
            Return _Font
        End Get
        Set(ByVal Val As Font)
            ' Whether two Font objects count as different is decided by SettingsContainer.IsDirty
            ' alone. If it returns False, the new reference is still stored, but no event fires.
            If SettingsContainer.IsDirty(Val, _Font) Then
                _Font = Val
                RaiseEvent FontChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(Font))
            Else
                _Font = Val
            End If
        End Set
    End Property
    Public Event FontChanged As EventHandler

    ''' <summary>
    ''' The default is 3, and any integer is accepted and stored as given.
    ''' </summary>
    Private _Mode As Integer = 3
    Public Property Mode As Integer
        Get
            RequestCallback(Me, NameOf(Mode))
            Return _Mode
        End Get
        Set(ByVal Val As Integer)
            ' Setting the current value again raises nothing, because ModeChanged fires only when
            ' IsDirty returns True.
            If SettingsContainer.IsDirty(Val, _Mode) Then
                _Mode = Val
                RaiseEvent ModeChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(Mode))
            Else
                _Mode = Val
            End If
        End Set
    End Property
    Public Event ModeChanged As EventHandler

    ''' <summary>
    ''' Style strings are kept verbatim and are not parsed or checked here, so a malformed string is
    ''' stored and compared like any other. The default has three semicolon-separated groups.
    ''' </summary>
    Private _Style_search_hl As String = "0,0,0;255,255,255;1"
    Public Property Style_search_hl As String
        Get
            RequestCallback(Me, NameOf(Style_search_hl))
            Return _Style_search_hl
        End Get
        Set(ByVal Val As String)
            If SettingsContainer.IsDirty(Val, _Style_search_hl) Then
                _Style_search_hl = Val
                RaiseEvent Style_search_hlChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(Style_search_hl))
            Else
                _Style_search_hl = Val
            End If
        End Set
    End Property
    Public Event Style_search_hlChanged As EventHandler

    Private _Style_search_select As String = "0,0,0;255,255,255;1"
    Public Property Style_search_select As String
        Get
            RequestCallback(Me, NameOf(Style_search_select))
            Return _Style_search_select
        End Get
        Set(ByVal Val As String)
            If SettingsContainer.IsDirty(Val, _Style_search_select) Then
                _Style_search_select = Val
                RaiseEvent Style_search_selectChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(Style_search_select))
            Else
                _Style_search_select = Val
            End If
        End Set
    End Property
    Public Event Style_search_selectChanged As EventHandler

    Private _Style_dict_hl As String = "0,0,0;255,255,255;1"
    Public Property Style_dict_hl As String
        Get
            RequestCallback(Me, NameOf(Style_dict_hl))
            Return _Style_dict_hl
        End Get
        Set(ByVal Val As String)
            If SettingsContainer.IsDirty(Val, _Style_dict_hl) Then
                _Style_dict_hl = Val
                RaiseEvent Style_dict_hlChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(Style_dict_hl))
            Else
                _Style_dict_hl = Val
            End If
        End Set
    End Property
    Public Event Style_dict_hlChanged As EventHandler

    ''' <summary>
    ''' Unlike the other three style defaults, this one's second group is 255,255,0.
    ''' </summary>
    Private _Style_dict_select As String = "0,0,0;255,255,0;1"
    Public Property Style_dict_select As String
        Get
            RequestCallback(Me, NameOf(Style_dict_select))
            Return _Style_dict_select
        End Get
        Set(ByVal Val As String)
            If SettingsContainer.IsDirty(Val, _Style_dict_select) Then
                _Style_dict_select = Val
                RaiseEvent Style_dict_selectChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(Style_dict_select))
            Else
                _Style_dict_select = Val
            End If
        End Set
    End Property
    Public Event Style_dict_selectChanged As EventHandler

    Private _AlignSearchVertically As Boolean = True
    ''' <summary>
    ''' search boxes stacked left - right or top - bottom.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property AlignSearchVertically As Boolean
        Get
            RequestCallback(Me, NameOf(AlignSearchVertically))
            Return _AlignSearchVertically
        End Get
        Set(ByVal Value As Boolean)
            ' Setting the same Boolean again stores it but raises neither
            ' AlignSearchVerticallyChanged nor ChangedCallback, as long as IsDirty returns False.
            If SettingsContainer.IsDirty(Value, _AlignSearchVertically) Then
                _AlignSearchVertically = Value
                RaiseEvent AlignSearchVerticallyChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(AlignSearchVertically))
            Else
                _AlignSearchVertically = Value
            End If
        End Set
    End Property
    Public Event AlignSearchVerticallyChanged As EventHandler

    ''' <summary>
    ''' The 0 to 4 range in the summary is not enforced, because the setter stores any integer; for
    ''' example, 6 stays 6.
    ''' </summary>
    Private _PanelOrientation As Integer = 2
    ''' <summary>
    ''' orientation of dictionary panels
    ''' higher number means more vertical
    ''' values 0 to 4 are valid
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PanelOrientation As Integer
        Get
            RequestCallback(Me, NameOf(PanelOrientation))
            Return _PanelOrientation
        End Get
        Set(ByVal Value As Integer)
            If SettingsContainer.IsDirty(Value, _PanelOrientation) Then
                _PanelOrientation = Value
                RaiseEvent PanelOrientationChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(PanelOrientation))
            Else
                _PanelOrientation = Value
            End If
        End Set
    End Property
    Public Event PanelOrientationChanged As EventHandler

    ''' <summary>
    ''' The default puts the splitter at 0.7. Values outside 0.0 to 1.0 are stored unchanged, since
    ''' the setter has no bounds check.
    ''' </summary>
    Private _DicPanelSplitter As Single = 0.7!
    ''' <summary>
    ''' relative position of the dictionary panel splitter
    ''' 0.0 to 1.0
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DicPanelSplitter As Single
        Get
            RequestCallback(Me, NameOf(DicPanelSplitter))
            Return _DicPanelSplitter
        End Get
        Set(ByVal Value As Single)
            If SettingsContainer.IsDirty(Value, _DicPanelSplitter) Then
                _DicPanelSplitter = Value
                ' The event comes before ChangedCallback, and both come after the field update, so
                ' a handler that reads DicPanelSplitter gets the new position.
                RaiseEvent DicPanelSplitterChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(DicPanelSplitter))
            Else
                _DicPanelSplitter = Value
            End If
        End Set
    End Property
    Public Event DicPanelSplitterChanged As EventHandler

    ''' <summary>
    ''' The default is 0, and codes other than 0, 1 or 2 are not rejected by the setter.
    ''' </summary>
    Private _SearchFrom As Integer = 0
    ''' <summary>
    ''' What portion of the a word to match from
    ''' 0 = whole word match
    ''' 1 = from start of a word
    ''' 2 = anywhere within the word
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SearchFrom As Integer
        Get
            RequestCallback(Me, NameOf(SearchFrom))
            Return _SearchFrom
        End Get
        Set(ByVal Value As Integer)
            If SettingsContainer.IsDirty(Value, _SearchFrom) Then
                _SearchFrom = Value
                RaiseEvent SearchFromChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(SearchFrom))
            Else
                _SearchFrom = Value
            End If
        End Set
    End Property
    Public Event SearchFromChanged As EventHandler

    ''' <summary>
    ''' Defaults to True and follows the same compare, assign and notify sequence as the other
    ''' Boolean in this class.
    ''' </summary>
    Private _SearchAuto As Boolean = True
    ''' <summary>
    ''' whether the dictionary will auto search at first when opened:
    ''' if true, when the dictionary is opened a search will be done starting
    ''' at the currently selected word, instead of the first word in the text
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SearchAuto As Boolean
        Get
            RequestCallback(Me, NameOf(SearchAuto))
            Return _SearchAuto
        End Get
        Set(ByVal Value As Boolean)
            If SettingsContainer.IsDirty(Value, _SearchAuto) Then
                _SearchAuto = Value
                RaiseEvent SearchAutoChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(SearchAuto))
            Else
                _SearchAuto = Value
            End If
        End Set
    End Property
    Public Event SearchAutoChanged As EventHandler

End Class
End Namespace
