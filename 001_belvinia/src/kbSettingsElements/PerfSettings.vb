' Holds process and thread priority levels, a count of cores held back from language processing,
' and a sleep-prevention flag, each as a property with a private backing field and a default.
' Every getter calls the inherited RequestCallback with the property name before it returns the
' field. Every setter asks SettingsContainer.IsDirty whether the new value differs from the stored
' one. The field is written either way, but the property's Changed event and then the inherited
' ChangedCallback fire only when IsDirty returns True. Three of the priority setters clamp their
' input to 0..4 before that comparison.
Namespace belvinia.kbSettingsElements
<Serializable()>
<XMLSerializable()>
Friend Class PerfSettings
    Inherits PropertyNotify

    ''' <summary>
    ''' The notifier goes straight to the PropertyNotify base constructor, and this class keeps no
    ''' reference of its own.
    ''' </summary>
    Sub New(Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub

    Private _PriorityAudioComp As Integer = 2
    ''' <summary>
    ''' priority for the audio render thread, higher priority = less dropouts
    ''' 0=low, 1=medium, 2=high, 3=veryhigh
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PriorityAudioComp As Integer
        Get
            RequestCallback(Me, NameOf(PriorityAudioComp))
            Return _PriorityAudioComp
        End Get
        Set(ByVal Value As Integer)
            ' There is no range check here, unlike the other priority setters, so any integer
            ' reaches the field; for example, 7 is stored as 7.
            If SettingsContainer.IsDirty(Value, _PriorityAudioComp) Then
                _PriorityAudioComp = Value
                ' The event is raised after the field is assigned and before ChangedCallback, so a
                ' handler that reads the property gets the new value.
                RaiseEvent PriorityAudioCompChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(PriorityAudioComp))
            Else
                ' The field is also assigned in the no-change branch, so it always holds the last
                ' value passed, whatever IsDirty judged, and nothing is raised.
                _PriorityAudioComp = Value
            End If
        End Set
    End Property
    Public Event PriorityAudioCompChanged As EventHandler

    Private _Prioritykbprocess As Integer = 2
    ''' <summary>
    ''' priority for the processing thread, higher priority = less dropouts
    ''' 0=low, 1=medium, 2=high, 3=veryhigh
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Prioritykbprocess As Integer
        Get
            RequestCallback(Me, NameOf(Prioritykbprocess))
            Return _Prioritykbprocess
        End Get
        Set(ByVal Value As Integer)
            ' The value is clamped to 0..4 before the dirty check, so setting 9 stores 4 and
            ' setting -3 stores 0. IsDirty sees the clamped value, so 9 set against a stored 4 is
            ' compared as 4 against 4.
            If Value > 4 Then Value = 4
            If Value < 0 Then Value = 0
            If SettingsContainer.IsDirty(Value, _Prioritykbprocess) Then
                _Prioritykbprocess = Value
                RaiseEvent PrioritykbprocessChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(Prioritykbprocess))
            Else
                _Prioritykbprocess = Value
            End If
        End Set
    End Property
    Public Event PrioritykbprocessChanged As EventHandler

    Private _PrioritySox As Integer = 2
    ''' <summary>
    ''' priority for the Sox process
    ''' 0=low, 1=medium, 2=high, 3=veryhigh
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PrioritySox As Integer
        Get
            RequestCallback(Me, NameOf(PrioritySox))
            Return _PrioritySox
        End Get
        Set(ByVal Value As Integer)
            ' This uses the same 0..4 clamp as the processing-thread priority, applied before the
            ' comparison with the stored value.
            If Value > 4 Then Value = 4
            If Value < 0 Then Value = 0
            If SettingsContainer.IsDirty(Value, _PrioritySox) Then
                _PrioritySox = Value
                RaiseEvent PrioritySoxChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(PrioritySox))
            Else
                _PrioritySox = Value
            End If
        End Set
    End Property
    Public Event PrioritySoxChanged As EventHandler

    Private _PriorityText As Integer = 1
    ''' <summary>
    ''' priority for language processing threads, higher priority = faster
    ''' 0=low, 1=medium, 2=high, 3=veryhigh
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PriorityText As Integer
        Get
            RequestCallback(Me, NameOf(PriorityText))
            Return _PriorityText
        End Get
        Set(ByVal Value As Integer)
            ' This value is clamped to 0..4 as well, and the default of 1 lies inside that range.
            If Value > 4 Then Value = 4
            If Value < 0 Then Value = 0
            If SettingsContainer.IsDirty(Value, _PriorityText) Then
                _PriorityText = Value
                RaiseEvent PriorityTextChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(PriorityText))
            Else
                _PriorityText = Value
            End If
        End Set
    End Property
    Public Event PriorityTextChanged As EventHandler

    Private _TextThreads As Integer = 0
    ''' <summary>
    ''' 0 = use all cores on language processing
    ''' 1 = use all but 1 core for language processing
    ''' 2 = use all but 2 cores..e.t.c
    ''' </summary>
    ''' <remarks></remarks>
    Public Property TextThreads As Integer
        Get
            RequestCallback(Me, NameOf(TextThreads))
            Return _TextThreads
        End Get
        Set(ByVal Value As Integer)
            ' The value is not clamped, so negative counts or counts above the number of cores are
            ' stored as given.
            If SettingsContainer.IsDirty(Value, _TextThreads) Then
                _TextThreads = Value
                RaiseEvent TextThreadsChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(TextThreads))
            Else
                _TextThreads = Value
            End If
        End Set
    End Property
    Public Event TextThreadsChanged As EventHandler

    ''' <summary>
    ''' Defaults to True, and the setter follows the same compare, assign and notify sequence with a
    ''' Boolean.
    ''' </summary>
    Private _PreventSleepMode As Boolean = True
    Public Property PreventSleepMode As Boolean
        Get
            RequestCallback(Me, NameOf(PreventSleepMode))
            Return _PreventSleepMode
        End Get
        Set(ByVal Value As Boolean)
            If SettingsContainer.IsDirty(Value, _PreventSleepMode) Then
                _PreventSleepMode = Value
                RaiseEvent PreventSleepModeChanged(Me, New System.EventArgs)
                ChangedCallback(Me, NameOf(PreventSleepMode))
            Else
                _PreventSleepMode = Value
            End If
        End Set
    End Property
    Public Event PreventSleepModeChanged As EventHandler
End Class
End Namespace
