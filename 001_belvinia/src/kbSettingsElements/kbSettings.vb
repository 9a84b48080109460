' Defines serializable settings groups for timeouts, a text-matching rule, an audio format, window
' placement and output writing. Every class that inherits PropertyNotify follows one pattern: a
' private field carries the default, the getter reports the read through RequestCallback with the
' property name, and the setter asks SettingsContainer.IsDirty whether the value differs, raising
' the property's own Changed event and then ChangedCallback only in that case. FormsSettings and
' FormState do not inherit PropertyNotify, so their changes raise nothing. FormState instead
' copies geometry from a live form in Save and pushes it back, clamped to the screen, in Apply.
Imports System.Drawing
Imports System.Resources
Imports System.Speech.Synthesis
Imports System.Windows.Forms
Imports kbScriptEngine

Namespace belvinia.kbSettingsElements

    ''' <summary>
    ''' Seconds starts at 60, while Mode, Notify and Log start at 0 or False. No setter checks
    ''' ranges, so zero or negative numbers are stored as given.
    ''' </summary>
    <Serializable, XMLSerializable> Friend Class TimeOutsettings
        Inherits PropertyNotify
        Public Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
        End Sub

        Private _Mode As Int32 = 0
        Event ModeChanged As EventHandler
        Public Property Mode As Int32
            Get
                ' Each read goes through RequestCallback before the field is returned, so every
                ' read is reported, including reads made from change handlers.
                RequestCallback(Me, "Mode")
                Return _Mode
            End Get
            Set(ByVal value As Int32)
                ' The field is assigned on both branches, so it always ends up holding value, and
                ' IsDirty only decides whether ModeChanged and ChangedCallback fire. The field is
                ' set before the event, so handlers that read Mode see the new number, and the
                ' class's own event runs before ChangedCallback.
                If SettingsContainer.IsDirty(value, _Mode) Then
                    _Mode = value
                    RaiseEvent ModeChanged(Me, New EventArgs())
                    ChangedCallback(Me, "Mode")
                Else
                    _Mode = value
                End If
            End Set
        End Property

        Private _Seconds As Int32 = 60
        Event SecondsChanged As EventHandler
        Public Property Seconds As Int32
            Get
                RequestCallback(Me, "Seconds")
                Return _Seconds
            End Get
            Set(ByVal value As Int32)
                If SettingsContainer.IsDirty(value, _Seconds) Then
                    _Seconds = value
                    RaiseEvent SecondsChanged(Me, New EventArgs())
                    ChangedCallback(Me, "Seconds")
                Else
                    _Seconds = value
                End If
            End Set
        End Property

        Private _Notify As Boolean = False
        Event NotifyChanged As EventHandler
        Public Property Notify As Boolean
            Get
                RequestCallback(Me, "Notify")
                Return _Notify
            End Get
            Set(ByVal value As Boolean)
                If SettingsContainer.IsDirty(value, _Notify) Then
                    _Notify = value
                    RaiseEvent NotifyChanged(Me, New EventArgs())
                    ChangedCallback(Me, "Notify")
                Else
                    _Notify = value
                End If
            End Set
        End Property

        Private _Log As Boolean = False
        Event LogChanged As EventHandler
        Public Property Log As Boolean
            Get
                RequestCallback(Me, "Log")
                Return _Log
            End Get
            Set(ByVal value As Boolean)
                If SettingsContainer.IsDirty(value, _Log) Then
                    _Log = value
                    RaiseEvent LogChanged(Me, New EventArgs())
                    ChangedCallback(Me, "Log")
                Else
                    _Log = value
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Holds a switch, an engine name (empty by default) and a regular expression. The class stores
    ''' Pattern as a plain string and never compiles or validates it, so a malformed expression is
    ''' accepted here.
    ''' </summary>
    <Serializable, XMLSerializable> Friend Class BiLang
        Inherits PropertyNotify
        Public Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
        End Sub

        Private _Enabled As Boolean = False
        Event EnabledChanged As EventHandler
        Public Property Enabled As Boolean
            Get
                RequestCallback(Me, "Enabled")
                Return _Enabled
            End Get
            Set(ByVal value As Boolean)
                If SettingsContainer.IsDirty(value, _Enabled) Then
                    _Enabled = value
                    RaiseEvent EnabledChanged(Me, New EventArgs())
                    ChangedCallback(Me, "Enabled")
                Else
                    _Enabled = value
                End If
            End Set
        End Property

        Private _Engine As String = ""
        Event EngineChanged As EventHandler
        Public Property Engine As String
            Get
                RequestCallback(Me, "Engine")
                Return _Engine
            End Get
            Set(ByVal value As String)
                If SettingsContainer.IsDirty(value, _Engine) Then
                    _Engine = value
                    RaiseEvent EngineChanged(Me, New EventArgs())
                    ChangedCallback(Me, "Engine")
                Else
                    _Engine = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Matches one or more ASCII Latin letters followed by any run of characters that are not
        ''' Cyrillic letters, with Ё and ё listed on their own because they lie outside the А-я
        ''' range. For "привет Hello, world! мир", the match is "Hello, world! " and stops just
        ''' before "мир".
        ''' </summary>
        Private _Pattern As String = "[A-Za-z]+[^А-Яа-яЁё]*"
        Event PatternChanged As EventHandler
        Public Property Pattern As String
            Get
                RequestCallback(Me, "Pattern")
                Return _Pattern
            End Get
            Set(ByVal value As String)
                If SettingsContainer.IsDirty(value, _Pattern) Then
                    _Pattern = value
                    RaiseEvent PatternChanged(Me, New EventArgs())
                    ChangedCallback(Me, "Pattern")
                Else
                    _Pattern = value
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries a sample format as three integers. The parameterless constructor calls the base's
    ''' parameterless constructor instead of passing a notify target, and both shorter constructors
    ''' leave Hz, Bt and Ch at 0 until they are set.
    ''' </summary>
    <Serializable, XMLSerializable> Friend Class AudioFormat
        Inherits PropertyNotify
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal notify As iPropertyNotify)
            MyBase.New(notify)
        End Sub

        ''' <summary>
        ''' Writes the backing fields directly, so building a preset this way raises no Changed
        ''' events and no ChangedCallback.
        ''' </summary>
        Public Sub New(ByVal Hz As Int32, ByVal Bt As Int32, ByVal Ch As Int32, ByVal notify As iPropertyNotify)
            MyBase.New(notify)
            Me._Hz = Hz
            Me._Bt = Bt
            Me._Ch = Ch
        End Sub

        ''' <summary>
        ''' Reads the fields rather than the properties, so no RequestCallback fires. Each call
        ''' builds a new kbTTSFMT, passing the values in Hz, Bt, Ch order, the same order the
        ''' three-value constructor takes, not the order in which the properties are declared.
        ''' </summary>
        Public Function GetFormat() As kbTextToSpeech.kbTTSFMT
            Return New kbTextToSpeech.kbTTSFMT(_Hz, _Bt, _Ch)
        End Function

        ''' <summary>
        ''' Nothing assigned to an Int32 is 0, so these fields start at zero.
        ''' </summary>
        Private _Hz As Int32 = Nothing
        Event HzChanged As EventHandler
        Public Property Hz As Int32
            Get
                RequestCallback(Me, "Hz")
                Return _Hz
            End Get
            Set(ByVal value As Int32)
                If SettingsContainer.IsDirty(value, _Hz) Then
                    _Hz = value
                    RaiseEvent HzChanged(Me, New EventArgs())
                    ChangedCallback(Me, "Hz")
                Else
                    _Hz = value
                End If
            End Set
        End Property

        Private _Ch As Int32 = Nothing
        Event ChChanged As EventHandler
        Public Property Ch As Int32
            Get
                RequestCallback(Me, "Ch")
                Return _Ch
            End Get
            Set(ByVal value As Int32)
                If SettingsContainer.IsDirty(value, _Ch) Then
                    _Ch = value
                    RaiseEvent ChChanged(Me, New EventArgs())
                    ChangedCallback(Me, "Ch")
                Else
                    _Ch = value
                End If
            End Set
        End Property

        Private _Bt As Int32 = Nothing
        Event BtChanged As EventHandler
        Public Property Bt As Int32
            Get
                RequestCallback(Me, "Bt")
                Return _Bt
            End Get
            Set(ByVal value As Int32)
                If SettingsContainer.IsDirty(value, _Bt) Then
                    _Bt = value
                    RaiseEvent BtChanged(Me, New EventArgs())
                    ChangedCallback(Me, "Bt")
                Else
                    _Bt = value
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds one FormState per window. The fields are ReadOnly, so each instance is created once
    ''' with the object and only its contents change afterwards.
    ''' </summary>
    <Serializable, XMLSerializable> Friend Class FormsSettings
        Public Sub New()
            MyBase.New()
        End Sub
        Public ReadOnly frmWrite As New FormState
        Public ReadOnly frmDiced As New FormState
        Public ReadOnly frmImport As New FormState
        Public ReadOnly frmRead As New FormState

        Public ReadOnly frmProj As New FormState
    End Class

    <Serializable, XMLSerializable> Friend Class FormState
        ''' <summary>
        ''' Size and Location start at (0,0), and State starts at FormWindowState.Normal, the enum's
        ''' zero value. That zero size is what Apply treats as never saved.
        ''' </summary>
        Public Property Size As New Size
        Public Property Location As New Point
        Public Property State As System.Windows.Forms.FormWindowState

        Public Sub Apply(ByVal frm As Form)

            ' A zero or negative width or height means nothing has been saved yet, so the form
            ' keeps the placement it already has.
            If Me.Size.Width <= 0 Or Me.Size.Height <= 0 Then Exit Sub

            frm.Location = Me.Location
            frm.Size = Me.Size
            frm.WindowState = Me.State

            ' Clamping runs only for Normal windows. The working area excludes taskbars and
            ' belongs to the screen that holds the largest part of the form.
            If frm.WindowState = FormWindowState.Normal Then

                Dim area As Rectangle = Screen.GetWorkingArea(frm)

                ' Size is clamped first, so the form can fit inside the area once it is moved.
                If frm.Width > area.Width Then
                    frm.Width = area.Width
                End If

                If frm.Height > area.Height Then
                    frm.Height = area.Height
                End If

                ' Any overhang on either side snaps the form to the area's left edge rather than
                ' pulling it back just enough. For example, with an area from 0 to 1920, a form
                ' with Left 1800 and Width 400 has Right 2200, so Left becomes 0. A form wider
                ' than 1920 was already cut to 1920 and, once moved, fits exactly.
                If frm.Left < area.Left Or frm.Right > area.Right Then
                    frm.Left = area.Left
                End If

                ' The same rule applies vertically: any overhang puts the top at area.Top.
                If frm.Top < area.Top Or frm.Bottom > area.Bottom Then
                    frm.Top = area.Top
                End If

            End If

        End Sub

        ''' <summary>
        ''' Un-minimizes the live form before reading it, so the stored State is never Minimized and
        ''' the geometry comes from the restored window. Calling Save therefore changes what the
        ''' user sees on screen.
        ''' </summary>
        Public Sub Save(ByVal frm As Form)
            If frm.WindowState = FormWindowState.Minimized Then frm.WindowState = System.Windows.Forms.FormWindowState.Normal

            Me.State = frm.WindowState
            Me.Location = frm.Location
            Me.Size = frm.Size
        End Sub
    End Class

    ''' <summary>
    ''' CopyCover, CopyPictures and WriteHyperlinks start True, and the other Boolean options start
    ''' False. The strings and the integer are stored exactly as set, with no parsing or range
    ''' checks in this class.
    ''' </summary>
    <Serializable, XMLSerializable> Friend Class WriteSettings
        Inherits PropertyNotify
        Public Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
        End Sub

        Private _CopyCover As Boolean = True
        Event CopyCoverChanged As EventHandler
        Public Property CopyCover As Boolean
            Get
                RequestCallback(Me, "CopyCover")
                Return _CopyCover
            End Get
            Set(ByVal value As Boolean)
                If SettingsContainer.IsDirty(value, _CopyCover) Then
                    _CopyCover = value
                    RaiseEvent CopyCoverChanged(Me, New EventArgs())
                    ChangedCallback(Me, "CopyCover")
                Else
                    _CopyCover = value
                End If
            End Set
        End Property

        Private _CopyPictures As Boolean = True
        Event CopyPicturesChanged As EventHandler
        Public Property CopyPictures As Boolean
            Get
                RequestCallback(Me, "CopyPictures")
                Return _CopyPictures
            End Get
            Set(ByVal value As Boolean)
                If SettingsContainer.IsDirty(value, _CopyPictures) Then
                    _CopyPictures = value
                    RaiseEvent CopyPicturesChanged(Me, New EventArgs())
                    ChangedCallback(Me, "CopyPictures")
                Else
                    _CopyPictures = value
                End If
            End Set
        End Property

        Private _ClearOutputFolder As Boolean = False
        Event ClearOutputFolderChanged As EventHandler
        Public Property ClearOutputFolder As Boolean
            Get
                RequestCallback(Me, "ClearOutputFolder")
                Return _ClearOutputFolder
            End Get
            Set(ByVal value As Boolean)
                If SettingsContainer.IsDirty(value, _ClearOutputFolder) Then
                    _ClearOutputFolder = value
                    RaiseEvent ClearOutputFolderChanged(Me, New EventArgs())
                    ChangedCallback(Me, "ClearOutputFolder")
                Else
                    _ClearOutputFolder = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The default holds three pipe-separated fields. This class keeps it as one string and
        ''' never splits it, so any string is accepted.
        ''' </summary>
        Private _AutoAction As String = "False|0|0"
        Event AutoActionChanged As EventHandler
        Public Property AutoAction As String
            Get
                RequestCallback(Me, "AutoAction")
                Return _AutoAction
            End Get
            Set(ByVal value As String)
                If SettingsContainer.IsDirty(value, _AutoAction) Then
                    _AutoAction = value
                    RaiseEvent AutoActionChanged(Me, New EventArgs())
                    ChangedCallback(Me, "AutoAction")
                Else
                    _AutoAction = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Empty by default, and the setter does not check that the folder exists.
        ''' </summary>
        Private _OutputFolder As String = ""
        Event OutputFolderChanged As EventHandler
        Public Property OutputFolder As String
            Get
                RequestCallback(Me, "OutputFolder")
                Return _OutputFolder
            End Get
            Set(ByVal value As String)
                If SettingsContainer.IsDirty(value, _OutputFolder) Then
                    _OutputFolder = value
                    RaiseEvent OutputFolderChanged(Me, New EventArgs())
                    ChangedCallback(Me, "OutputFolder")
                Else
                    _OutputFolder = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Templates made of %-delimited tokens and &lt;...&gt; groups are stored verbatim, and
        ''' nothing in this class expands the tokens. The default here also contains Russian text
        ''' meaning "part %p% of".
        ''' </summary>
        Private _FileNamePattern As String = "%nn% - %t%< (часть %p% из <%P%>)>"
        Event FileNamePatternChanged As EventHandler
        Public Property FileNamePattern As String
            Get
                RequestCallback(Me, "FileNamePattern")
                Return _FileNamePattern
            End Get
            Set(ByVal value As String)
                If SettingsContainer.IsDirty(value, _FileNamePattern) Then
                    _FileNamePattern = value
                    RaiseEvent FileNamePatternChanged(Me, New EventArgs())
                    ChangedCallback(Me, "FileNamePattern")
                Else
                    _FileNamePattern = value
                End If
            End Set
        End Property

        Private _FolderPattern As String = "%a% - %T%"
        Event FolderPatternChanged As EventHandler
        Public Property FolderPattern As String
            Get
                RequestCallback(Me, "FolderPattern")
                Return _FolderPattern
            End Get
            Set(ByVal value As String)
                If SettingsContainer.IsDirty(value, _FolderPattern) Then
                    _FolderPattern = value
                    RaiseEvent FolderPatternChanged(Me, New EventArgs())
                    ChangedCallback(Me, "FolderPattern")
                Else
                    _FolderPattern = value
                End If
            End Set
        End Property

        Private _OverWriteFiles As Boolean = False
        Event OverWriteFilesChanged As EventHandler
        Public Property OverWriteFiles As Boolean
            Get
                RequestCallback(Me, "OverWriteFiles")
                Return _OverWriteFiles
            End Get
            Set(ByVal value As Boolean)
                If SettingsContainer.IsDirty(value, _OverWriteFiles) Then
                    _OverWriteFiles = value
                    RaiseEvent OverWriteFilesChanged(Me, New EventArgs())
                    ChangedCallback(Me, "OverWriteFiles")
                Else
                    _OverWriteFiles = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Defaults to 1, and any Int32 is accepted.
        ''' </summary>
        Private _PlayListFormat As Int32 = 1
        Event PlayListFormatChanged As EventHandler
        Public Property PlayListFormat As Int32
            Get
                RequestCallback(Me, "PlayListFormat")
                Return _PlayListFormat
            End Get
            Set(ByVal value As Int32)
                If SettingsContainer.IsDirty(value, _PlayListFormat) Then
                    _PlayListFormat = value
                    RaiseEvent PlayListFormatChanged(Me, New EventArgs())
                    ChangedCallback(Me, "PlayListFormat")
                Else
                    _PlayListFormat = value
                End If
            End Set
        End Property

        Private _Translit As Boolean = False
        Event TranslitChanged As EventHandler
        Public Property Translit As Boolean
            Get
                RequestCallback(Me, "Translit")
                Return _Translit
            End Get
            Set(ByVal value As Boolean)
                If SettingsContainer.IsDirty(value, _Translit) Then
                    _Translit = value
                    RaiseEvent TranslitChanged(Me, New EventArgs())
                    ChangedCallback(Me, "Translit")
                Else
                    _Translit = value
                End If
            End Set
        End Property

        Private _WriteHyperlinks As Boolean = True
        Event WriteHyperlinksChanged As EventHandler
        Public Property WriteHyperlinks As Boolean
            Get
                RequestCallback(Me, "WriteHyperlinks")
                Return _WriteHyperlinks
            End Get
            Set(ByVal value As Boolean)
                If SettingsContainer.IsDirty(value, _WriteHyperlinks) Then
                    _WriteHyperlinks = value
                    RaiseEvent WriteHyperlinksChanged(Me, New EventArgs())
                    ChangedCallback(Me, "WriteHyperlinks")
                Else
                    _WriteHyperlinks = value
                End If
            End Set
        End Property

        Private _WriteDialog As Boolean = False
        Event WriteDialogChanged As EventHandler
        Public Property WriteDialog As Boolean
            Get
                RequestCallback(Me, "WriteDialog")
                Return _WriteDialog
            End Get
            Set(ByVal value As Boolean)
                ' Like every setter in this file, assigning the current value again raises neither
                ' WriteDialogChanged nor ChangedCallback, as long as IsDirty reports the two
                ' values equal.
                If SettingsContainer.IsDirty(value, _WriteDialog) Then
                    _WriteDialog = value
                    RaiseEvent WriteDialogChanged(Me, New EventArgs())
                    ChangedCallback(Me, "WriteDialog")
                Else
                    _WriteDialog = value
                End If
            End Set
        End Property

    End Class

End Namespace
