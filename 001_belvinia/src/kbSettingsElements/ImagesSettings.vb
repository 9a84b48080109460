' Holds the thumbnail-image settings, using the same pattern as the other settings classes: each
' getter calls RequestCallback with the property name before returning the field, and each setter
' raises its own Changed event and then ChangedCallback, but only when SettingsContainer.IsDirty
' flags the new value. The constructor passes its iPropertyNotify to the PropertyNotify base and
' sets nothing else.
Namespace belvinia.kbSettingsElements
<Serializable()>
<XMLSerializable()>
Friend Class ImagesSettings
    Inherits PropertyNotify
#Region "SettingsProperties"
    ''' <summary>
    ''' Thumbnail - Aspect Ratio [Bool]
    ''' Property of type Boolean
    ''' </summary>
    Private _thumbAspect As Boolean = False
    ''' <summary>
    ''' Fires only when IsDirty flags the new value, and carries no old or new value in its
    ''' EventArgs.
    ''' </summary>
    Public Event thumbAspectChanged As EventHandler
    Public Property thumbAspect As Boolean
        Get
            ' The name passed here must stay identical to the property name, because it is what
            ' tells the callback which setting is being read.
            RequestCallback(Me, "thumbAspect")
            Return _thumbAspect
        End Get
        Set(ByVal value As Boolean)
            ' The comparison has to run against the current field before the field is assigned in
            ' either branch.
            If SettingsContainer.IsDirty(Of Boolean)(value, _thumbAspect) Then
                _thumbAspect = value
                ' Raised after the field is updated, so handlers that read thumbAspect get the new
                ' value.
                RaiseEvent thumbAspectChanged(Me, New EventArgs)
                ChangedCallback(Me, "thumbAspect")
            Else
                _thumbAspect = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Thumnail Quality [int]
    ''' Property of type Integer
    ''' </summary>
    Private _thumbQuality As Integer = -1
    ''' <summary>
    ''' The default is -1; the setter accepts any Integer and performs no range check.
    ''' </summary>
    Public Event thumbQualityChanged As EventHandler
    Public Property thumbQuality As Integer
        Get
            RequestCallback(Me, "thumbQuality")
            Return _thumbQuality
        End Get
        Set(ByVal value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _thumbQuality) Then
                _thumbQuality = value
                RaiseEvent thumbQualityChanged(Me, New EventArgs)
                ChangedCallback(Me, "thumbQuality")
            Else
                _thumbQuality = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default Thumnail Size [String]
    ''' Property of type String
    ''' </summary>
    Private _thumbSize As String = "240x240"
    ''' <summary>
    ''' Stored as a plain string with the default "240x240"; nothing in this class parses it or
    ''' checks its format, so any string, including Nothing, is accepted.
    ''' </summary>
    Public Event thumbSizeChanged As EventHandler
    Public Property thumbSize As String
        Get
            RequestCallback(Me, "thumbSize")
            Return _thumbSize
        End Get
        Set(ByVal value As String)
            ' A non-dirty set still overwrites _thumbSize in the Else branch, just without the
            ' event or the callback.
            If SettingsContainer.IsDirty(Of String)(value, _thumbSize) Then
                _thumbSize = value
                RaiseEvent thumbSizeChanged(Me, New EventArgs)
                ChangedCallback(Me, "thumbSize")
            Else
                _thumbSize = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Thumbnail Shrink Only [Bool]
    ''' Property of type Boolean
    ''' </summary>
    Private _thumbShrinkOnly As Boolean = False
    Public Event thumbShrinkOnlyChanged As EventHandler
    Public Property thumbShrinkOnly As Boolean
        Get
            RequestCallback(Me, "thumbShrinkOnly")
            Return _thumbShrinkOnly
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _thumbShrinkOnly) Then
                _thumbShrinkOnly = value
                RaiseEvent thumbShrinkOnlyChanged(Me, New EventArgs)
                ChangedCallback(Me, "thumbShrinkOnly")
            Else
                _thumbShrinkOnly = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Use Project for Thumbnail Output [Bool]
    ''' Property of type Boolean
    ''' </summary>
    Private _thumbProj As Boolean = True
    ''' <summary>
    ''' Defaults to True through the field initializer, so no thumbProjChanged is raised for the
    ''' initial value.
    ''' </summary>
    Public Event thumbProjChanged As EventHandler
    Public Property thumbProj As Boolean
        Get
            RequestCallback(Me, "thumbProj")
            Return _thumbProj
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _thumbProj) Then
                _thumbProj = value
                RaiseEvent thumbProjChanged(Me, New EventArgs)
                ChangedCallback(Me, "thumbProj")
            Else
                _thumbProj = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Use Default Size for Thumbnail [Bool]
    ''' Property of type Boolean
    ''' </summary>
    Private _thumbDefault As Boolean = True
    Public Event thumbDefaultChanged As EventHandler
    ''' <summary>
    ''' This property is independent of thumbSize; switching it on or off does not change or
    ''' re-raise thumbSizeChanged.
    ''' </summary>
    Public Property thumbDefault As Boolean
        Get
            RequestCallback(Me, "thumbDefault")
            Return _thumbDefault
        End Get
        Set(ByVal value As Boolean)
            ' As with every setter here, the event fires before ChangedCallback, so direct
            ' subscribers run before the shared callback.
            If SettingsContainer.IsDirty(Of Boolean)(value, _thumbDefault) Then
                _thumbDefault = value
                RaiseEvent thumbDefaultChanged(Me, New EventArgs)
                ChangedCallback(Me, "thumbDefault")
            Else
                _thumbDefault = value
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Assigns no property, so construction leaves every thumbnail setting at its declared default
    ''' and raises no events.
    ''' </summary>
    Public Sub New(ByVal Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub
End Class
End Namespace
