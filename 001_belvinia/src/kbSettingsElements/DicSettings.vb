' Holds the dictionary-processing settings as typed properties on a serializable object, and every
' property follows one pattern. Each getter first calls RequestCallback with the property's name
' and then returns the backing field. Each setter asks SettingsContainer.IsDirty whether the new
' value differs from the stored one. If it does, the setter stores the value, raises that
' property's own Changed event and then calls ChangedCallback with the name; if not, it only
' stores the value. The iPropertyNotify given to the constructor goes to the PropertyNotify base.
Namespace belvinia.kbSettingsElements
<Serializable()>
<XMLSerializable()>
Friend Class DicSettings
    Inherits PropertyNotify
#Region "SettingsProperties"
    ''' <summary>
    ''' Cache Regular Expressions between runs [Bool]
    ''' Property of type Boolean
    ''' </summary>
    Private _CacheRegEx As Boolean = False
    ''' <summary>
    ''' Raised only from the dirty branch of the setter, so assigning a value that IsDirty does not
    ''' flag never notifies subscribers.
    ''' </summary>
    Public Event CacheRegExChanged As EventHandler
    Public Property CacheRegEx As Boolean
        Get
            ' The literal must match the property name exactly, because it is the only thing that
            ' tells the callback which setting is being read; renaming the property without this
            ' string breaks that link.
            RequestCallback(Me, "CacheRegEx")
            Return _CacheRegEx
        End Get
        Set(ByVal value As Boolean)
            ' Value is the new value and _CacheRegEx is the current one, so the comparison must
            ' run before either branch overwrites the field.
            If SettingsContainer.IsDirty(Of Boolean)(value, _CacheRegEx) Then
                ' The field is assigned before the event and the callback, so any handler that
                ' reads CacheRegEx back sees the new value.
                _CacheRegEx = value
                RaiseEvent CacheRegExChanged(Me, New EventArgs)
                ChangedCallback(Me, "CacheRegEx")
            Else
                ' The unchanged branch still assigns, so a value that IsDirty treats as equal
                ' silently replaces the stored one, with no event and no ChangedCallback.
                _CacheRegEx = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Replace Mode [int]
    ''' Property of type Integer
    ''' </summary>
    Private _ReplaceMode As Integer = 0
    ''' <summary>
    ''' Like every Changed event here, it carries an empty EventArgs, so handlers must read
    ''' ReplaceMode to learn the new value.
    ''' </summary>
    Public Event ReplaceModeChanged As EventHandler
    Public Property ReplaceMode As Integer
        Get
            RequestCallback(Me, "ReplaceMode")
            Return _ReplaceMode
        End Get
        Set(ByVal value As Integer)
            ' The setter accepts any Integer with no range check, so any limits on ReplaceMode
            ' have to be enforced by whatever consumes it.
            If SettingsContainer.IsDirty(Of Integer)(value, _ReplaceMode) Then
                _ReplaceMode = value
                ' The local event fires before ChangedCallback, so direct subscribers always react
                ' before the shared change callback runs.
                RaiseEvent ReplaceModeChanged(Me, New EventArgs)
                ChangedCallback(Me, "ReplaceMode")
            Else
                _ReplaceMode = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Speed Test [Bool]
    ''' Property of type Boolean
    ''' </summary>
    Private _BenchMark As Boolean = False
    Public Event BenchMarkChanged As EventHandler
    Public Property BenchMark As Boolean
        Get
            RequestCallback(Me, "BenchMark")
            Return _BenchMark
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _BenchMark) Then
                _BenchMark = value
                RaiseEvent BenchMarkChanged(Me, New EventArgs)
                ChangedCallback(Me, "BenchMark")
            Else
                _BenchMark = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Postings [String]
    ''' Property of type String
    ''' </summary>
    Private _dicfiles As String = "*"
    ''' <summary>
    ''' All three string settings start as "*" and are stored exactly as given, with no parsing or
    ''' splitting in this class.
    ''' </summary>
    Public Event dicfilesChanged As EventHandler
    Public Property dicfiles As String
        Get
            RequestCallback(Me, "dicfiles")
            Return _dicfiles
        End Get
        Set(ByVal value As String)
            ' The setter has no Nothing check, so a Nothing value goes straight to IsDirty(Of
            ' String) and, in either branch, into the field.
            If SettingsContainer.IsDirty(Of String)(value, _dicfiles) Then
                _dicfiles = value
                RaiseEvent dicfilesChanged(Me, New EventArgs)
                ChangedCallback(Me, "dicfiles")
            Else
                _dicfiles = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Preprocess [String]
    ''' Property of type String
    ''' </summary>
    Private _dicfilesPreprocess As String = "*"
    ''' <summary>
    ''' Follows the same store-then-notify order as dicfiles, but has its own event, so subscribers
    ''' to one are not told about the other.
    ''' </summary>
    Public Event dicfilesPreprocessChanged As EventHandler
    Public Property dicfilesPreprocess As String
        Get
            RequestCallback(Me, "dicfilesPreprocess")
            Return _dicfilesPreprocess
        End Get
        Set(ByVal value As String)
            If SettingsContainer.IsDirty(Of String)(value, _dicfilesPreprocess) Then
                _dicfilesPreprocess = value
                RaiseEvent dicfilesPreprocessChanged(Me, New EventArgs)
                ChangedCallback(Me, "dicfilesPreprocess")
            Else
                _dicfilesPreprocess = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Postprocess [String]
    ''' Property of type String
    ''' </summary>
    Private _dicfilesPostprocess As String = "*"
    ''' <summary>
    ''' Independent of dicfilesPreprocess; changing one never raises the other's event.
    ''' </summary>
    Public Event dicfilesPostprocessChanged As EventHandler
    Public Property dicfilesPostprocess As String
        Get
            RequestCallback(Me, "dicfilesPostprocess")
            Return _dicfilesPostprocess
        End Get
        Set(ByVal value As String)
            If SettingsContainer.IsDirty(Of String)(value, _dicfilesPostprocess) Then
                _dicfilesPostprocess = value
                RaiseEvent dicfilesPostprocessChanged(Me, New EventArgs)
                ChangedCallback(Me, "dicfilesPostprocess")
            Else
                _dicfilesPostprocess = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Simple Optimize [int]
    ''' Property of type Integer
    ''' </summary>
    Private _OptimizeSimple As Integer = 1
    ''' <summary>
    ''' Starts at 1 rather than 0, unlike ReplaceMode and UpdateCache.
    ''' </summary>
    Public Event OptimizeSimpleChanged As EventHandler
    Public Property OptimizeSimple As Integer
        Get
            RequestCallback(Me, "OptimizeSimple")
            Return _OptimizeSimple
        End Get
        Set(ByVal value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _OptimizeSimple) Then
                _OptimizeSimple = value
                RaiseEvent OptimizeSimpleChanged(Me, New EventArgs)
                ChangedCallback(Me, "OptimizeSimple")
            Else
                _OptimizeSimple = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache Update Buffer Size [int]
    ''' Property of type Integer
    ''' </summary>
    Private _ProcessBufferSize As Integer = 25000
    ''' <summary>
    ''' Starts at 25000 and, like the other Integer settings, accepts zero or negative values
    ''' without complaint.
    ''' </summary>
    Public Event ProcessBufferSizeChanged As EventHandler
    Public Property ProcessBufferSize As Integer
        Get
            RequestCallback(Me, "ProcessBufferSize")
            Return _ProcessBufferSize
        End Get
        Set(ByVal value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _ProcessBufferSize) Then
                _ProcessBufferSize = value
                RaiseEvent ProcessBufferSizeChanged(Me, New EventArgs)
                ChangedCallback(Me, "ProcessBufferSize")
            Else
                _ProcessBufferSize = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Update Cache [int]
    ''' Property of type Integer
    ''' </summary>
    Private _UpdateCache As Integer = 0
    Public Event UpdateCacheChanged As EventHandler
    ''' <summary>
    ''' The getter always calls RequestCallback before returning, so every read of UpdateCache
    ''' passes through the callback, not only the first one.
    ''' </summary>
    Public Property UpdateCache As Integer
        Get
            RequestCallback(Me, "UpdateCache")
            Return _UpdateCache
        End Get
        Set(ByVal value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _UpdateCache) Then
                _UpdateCache = value
                RaiseEvent UpdateCacheChanged(Me, New EventArgs)
                ChangedCallback(Me, "UpdateCache")
            Else
                _UpdateCache = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Postprocess Optimize [Bool]
    ''' Property of type Boolean
    ''' </summary>
    Private _OptimizePostprocessing As Boolean = True
    ''' <summary>
    ''' One of the few settings whose default is True; the field initializer sets it directly, so
    ''' that default never raises OptimizePostprocessingChanged.
    ''' </summary>
    Public Event OptimizePostprocessingChanged As EventHandler
    Public Property OptimizePostprocessing As Boolean
        Get
            RequestCallback(Me, "OptimizePostprocessing")
            Return _OptimizePostprocessing
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _OptimizePostprocessing) Then
                _OptimizePostprocessing = value
                RaiseEvent OptimizePostprocessingChanged(Me, New EventArgs)
                ChangedCallback(Me, "OptimizePostprocessing")
            Else
                _OptimizePostprocessing = value
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Only forwards Notify to the base and assigns no property, so every field keeps its declared
    ''' default and no Changed event or ChangedCallback fires during construction.
    ''' </summary>
    Public Sub New(ByVal Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub
End Class
End Namespace
