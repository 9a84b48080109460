' Defines four serializable settings classes, VST, AAC, LAME and CustomEncoder, each a flat set of
' typed properties with preset defaults. Every property has the same shape. The getter calls
' RequestCallback with its own name before returning the backing field. The setter asks
' SettingsContainer.IsDirty whether the new value differs from the stored one. Only on a dirty
' write does the setter raise that property's Changed event and then call ChangedCallback with the
' property name, so listeners run first and the base callback second, and both run after the field
' already holds the new value. Each notifier constructor hands its argument directly to
' MyBase.New.
Namespace belvinia.kbSettingsElements

    ''' <summary>
    ''' Derives from PropertyNotify rather than PresetItem, unlike the other three classes here. It
    ''' has only the constructor that takes a notifier.
    ''' </summary>
    <Serializable()> _
    <XMLSerializable()> _
    Friend Class VST
        Inherits PropertyNotify

        Public Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
        End Sub

        Public Event VSTvoiceChanged As EventHandler
        Private _VSTvoice As String = ""
        ''' <summary>
        ''' The name string passed to RequestCallback and ChangedCallback must match the property
        ''' name exactly, because together with Me it identifies which member was touched. Renaming
        ''' the property without updating both strings would report the old name.
        ''' </summary>
        Public Property VSTvoice() As String
            Get
                ' Runs on every read, before the field is returned. A handler that reads VSTvoice
                ' in response to VSTvoiceChanged therefore triggers it as well.
                RequestCallback(Me, "VSTvoice")
                Return _VSTvoice
            End Get
            Set(value As String)
                ' IsDirty receives the new value first and the current field second. When it
                ' returns True, the field is written before the event is raised, so handlers
                ' reading VSTvoice already see the new text.
                If SettingsContainer.IsDirty(value, _VSTvoice) Then
                    _VSTvoice = value
                    RaiseEvent VSTvoiceChanged(Me, New EventArgs)
                    ChangedCallback(Me, "VSTvoice")
                Else
                    ' A write that IsDirty does not report as a change still replaces the field,
                    ' but it raises no event and skips ChangedCallback. Repeated writes that
                    ' IsDirty treats as equal therefore stay silent.
                    _VSTvoice = value
                End If
            End Set
        End Property

        Public Event VSTdjChanged As EventHandler
        Private _VSTdj As String = ""
        Public Property VSTdj() As String
            Get
                RequestCallback(Me, "VSTdj")
                Return _VSTdj
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _VSTdj) Then
                    _VSTdj = value
                    RaiseEvent VSTdjChanged(Me, New EventArgs)
                    ChangedCallback(Me, "VSTdj")
                Else
                    _VSTdj = value
                End If
            End Set
        End Property

        Public Event VSTmasterChanged As EventHandler
        Private _VSTmaster As String = ""
        Public Property VSTmaster() As String
            Get
                RequestCallback(Me, "VSTmaster")
                Return _VSTmaster
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _VSTmaster) Then
                    _VSTmaster = value
                    RaiseEvent VSTmasterChanged(Me, New EventArgs)
                    ChangedCallback(Me, "VSTmaster")
                Else
                    _VSTmaster = value
                End If
            End Set
        End Property

        Public Event VSTsidechainChanged As EventHandler
        ''' <summary>
        ''' The only Boolean in VST. It starts False, and its setter passes Booleans to IsDirty in
        ''' the same value-then-old order as the string properties.
        ''' </summary>
        Private _VSTsidechain As Boolean = False
        Public Property VSTsidechain() As Boolean
            Get
                RequestCallback(Me, "VSTsidechain")
                Return _VSTsidechain
            End Get
            Set(value As Boolean)
                If SettingsContainer.IsDirty(value, _VSTsidechain) Then
                    _VSTsidechain = value
                    RaiseEvent VSTsidechainChanged(Me, New EventArgs)
                    ChangedCallback(Me, "VSTsidechain")
                Else
                    _VSTsidechain = value
                End If
            End Set
        End Property

        Public Event LastDirChanged As EventHandler
        Private _LastDir As String = ""
        ''' <summary>
        ''' Follows the same read-callback and dirty-write pattern as the VST properties above,
        ''' reporting under the name LastDir.
        ''' </summary>
        Public Property LastDir() As String
            Get
                RequestCallback(Me, "LastDir")
                Return _LastDir
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _LastDir) Then
                    _LastDir = value
                    RaiseEvent LastDirChanged(Me, New EventArgs)
                    ChangedCallback(Me, "LastDir")
                Else
                    _LastDir = value
                End If
            End Set
        End Property
    End Class


    ''' <summary>
    ''' AAC and the two classes after it inherit PresetItem and offer both a notifier constructor
    ''' and a parameterless one.
    ''' </summary>
    <Serializable()> _
    <XMLSerializable()> _
    Friend Class AAC
        Inherits PresetItem

        Public Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
        End Sub

        Public Event ArgumentsChanged As EventHandler
        ''' <summary>
        ''' The default is assigned at declaration as part of construction, so a new instance
        ''' reports it without any setter call, event or ChangedCallback.
        ''' </summary>
        Private _Arguments As String = "-br 64000 -lc"
        Public Property Arguments() As String
            Get
                RequestCallback(Me, "Arguments")
                Return _Arguments
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _Arguments) Then
                    _Arguments = value
                    RaiseEvent ArgumentsChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Arguments")
                Else
                    _Arguments = value
                End If
            End Set
        End Property

        Public Event TagsChanged As EventHandler
        ''' <summary>
        ''' The default holds six pipe-separated fields. Splitting on | gives %t%, %a%, %T%, 1 and
        ''' two empty entries produced by the trailing pipes.
        ''' </summary>
        Private _Tags As String = "%t%|%a%|%T%|1||"
        Public Property Tags() As String
            Get
                RequestCallback(Me, "Tags")
                Return _Tags
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _Tags) Then
                    _Tags = value
                    RaiseEvent TagsChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Tags")
                Else
                    _Tags = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Builds an instance through PresetItem's parameterless constructor instead of passing a
        ''' notifier.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    <Serializable()> _
    <XMLSerializable()> _
    Friend Class LAME
        Inherits PresetItem

        ''' <summary>
        ''' The body is empty, but Visual Basic still calls PresetItem's parameterless constructor
        ''' implicitly, so this behaves like AAC's explicit MyBase.New() version.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
        End Sub

        Public Event ArgumentsChanged As EventHandler
        Private _Arguments As String = "-b 56"
        Public Property Arguments() As String
            Get
                RequestCallback(Me, "Arguments")
                Return _Arguments
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _Arguments) Then
                    _Arguments = value
                    RaiseEvent ArgumentsChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Arguments")
                Else
                    _Arguments = value
                End If
            End Set
        End Property

        Public Event TagsChanged As EventHandler
        ''' <summary>
        ''' Joined with Chr(31) as the separator, so the default holds ten fields: True, 0, True, 3,
        ''' 0, True, %t%, %T%, %a% and %n%/%N%. A reader must split on that same character; unlike
        ''' AAC's Tags, a | here does not separate fields.
        ''' </summary>
        Private _Tags As String = Join({"True", "0", "True", "3", "0", "True", "%t%", "%T%", "%a%", "%n%/%N%"}, Chr(31))
        Public Property Tags() As String
            Get
                RequestCallback(Me, "Tags")
                Return _Tags
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _Tags) Then
                    _Tags = value
                    RaiseEvent TagsChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Tags")
                Else
                    _Tags = value
                End If
            End Set
        End Property


        Public Event LameExeChanged As EventHandler
        ''' <summary>
        ''' Empty by default, so no executable path is set until one is written through the setter.
        ''' </summary>
        Private _LameExe As String = ""
        Public Property LameExe() As String
            Get
                RequestCallback(Me, "LameExe")
                Return _LameExe
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _LameExe) Then
                    _LameExe = value
                    RaiseEvent LameExeChanged(Me, New EventArgs)
                    ChangedCallback(Me, "LameExe")
                Else
                    _LameExe = value
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Every string property here defaults to empty and both Integer properties default to 0, so a
    ''' new instance carries no executable, arguments or extension until the setters fill them.
    ''' </summary>
    <Serializable()> _
    <XMLSerializable()> _
    Friend Class CustomEncoder
        Inherits PresetItem

        Public Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Event ArgumentsChanged As EventHandler
        Private _Arguments As String = ""
        Public Property Arguments() As String
            Get
                RequestCallback(Me, "Arguments")
                Return _Arguments
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _Arguments) Then
                    _Arguments = value
                    RaiseEvent ArgumentsChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Arguments")
                Else
                    _Arguments = value
                End If
            End Set
        End Property

        Public Event EXEChanged As EventHandler
        ''' <summary>
        ''' EXE and Extension follow the shared pattern. Their callback names are EXE and Extension
        ''' with exactly this casing.
        ''' </summary>
        Private _EXE As String = ""
        Public Property EXE() As String
            Get
                RequestCallback(Me, "EXE")
                Return _EXE
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _EXE) Then
                    _EXE = value
                    RaiseEvent EXEChanged(Me, New EventArgs)
                    ChangedCallback(Me, "EXE")
                Else
                    _EXE = value
                End If
            End Set
        End Property

        Public Event ExtensionChanged As EventHandler
        Private _Extension As String = ""
        Public Property Extension() As String
            Get
                RequestCallback(Me, "Extension")
                Return _Extension
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _Extension) Then
                    _Extension = value
                    RaiseEvent ExtensionChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Extension")
                Else
                    _Extension = value
                End If
            End Set
        End Property

        Public Event PostcmdChanged As EventHandler
        Private _Postcmd As String = ""
        Public Property Postcmd() As String
            Get
                RequestCallback(Me, "Postcmd")
                Return _Postcmd
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _Postcmd) Then
                    _Postcmd = value
                    RaiseEvent PostcmdChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Postcmd")
                Else
                    _Postcmd = value
                End If
            End Set
        End Property

        Public Event StreamChanged As EventHandler
        ''' <summary>
        ''' Stream and OutputStream pass Integers to IsDirty, so the dirty check compares numbers
        ''' rather than text.
        ''' </summary>
        Private _Stream As Integer = 0
        Public Property Stream() As Integer
            Get
                RequestCallback(Me, "Stream")
                Return _Stream
            End Get
            Set(value As Integer)
                If SettingsContainer.IsDirty(value, _Stream) Then
                    _Stream = value
                    RaiseEvent StreamChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Stream")
                Else
                    _Stream = value
                End If
            End Set
        End Property

        Public Event OutputStreamChanged As EventHandler
        Private _OutputStream As Integer = 0
        Public Property OutputStream() As Integer
            Get
                RequestCallback(Me, "OutputStream")
                Return _OutputStream
            End Get
            Set(value As Integer)
                If SettingsContainer.IsDirty(value, _OutputStream) Then
                    _OutputStream = value
                    RaiseEvent OutputStreamChanged(Me, New EventArgs)
                    ChangedCallback(Me, "OutputStream")
                Else
                    _OutputStream = value
                End If
            End Set
        End Property

        Public Event PresetsChanged As EventHandler
        ''' <summary>
        ''' Presets is kept as one string, not a collection, so any structure inside it is defined
        ''' only by the code that reads and writes it.
        ''' </summary>
        Private _Presets As String = ""
        Public Property Presets() As String
            Get
                RequestCallback(Me, "Presets")
                Return _Presets
            End Get
            Set(value As String)
                If SettingsContainer.IsDirty(value, _Presets) Then
                    _Presets = value
                    RaiseEvent PresetsChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Presets")
                Else
                    _Presets = value
                End If
            End Set
        End Property

        Public Event ReadStdErrChanged As EventHandler
        ''' <summary>
        ''' Last property of the class. It defaults to False and, like the rest, raises
        ''' ReadStdErrChanged only on a write that IsDirty reports as a change.
        ''' </summary>
        Private _ReadStdErr As Boolean = False
        Public Property ReadStdErr() As Boolean
            Get
                RequestCallback(Me, "ReadStdErr")
                Return _ReadStdErr
            End Get
            Set(value As Boolean)
                If SettingsContainer.IsDirty(value, _ReadStdErr) Then
                    _ReadStdErr = value
                    RaiseEvent ReadStdErrChanged(Me, New EventArgs)
                    ChangedCallback(Me, "ReadStdErr")
                Else
                    _ReadStdErr = value
                End If
            End Set
        End Property

    End Class
End Namespace
