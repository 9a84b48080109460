' Keeps a list of two-way links between a property on a UI control and a property on a settings
' object, reading, converting and writing values through reflection. Each Add overload resolves
' the names into a Bind, stores it and pushes the setting into the control at once. When either
' side has a matching change event, the Bind listens and copies the value across. NotifyProperty
' records the last object and property reported, which the shorter overloads and an empty
' SettingProperty fall back on, so that notification must come before the Add call.
Imports System.Reflection

Namespace belvinia
Friend Class SetBinder
    Inherits List(Of SetBinder.Bind)

    ''' <summary>
    ''' Set only by NotifyProperty and Nothing until the first notification, so a fallback Add made
    ''' before then fails in the Bind constructor.
    ''' </summary>
    Private LastRequestedProperty As String
    Private LastRequestedObject As Object

    ''' <summary>
    ''' Indexed by the ControlProperties value, so this order must match the enum: Checked is 0,
    ''' Text 1, SelectedIndex 2.
    ''' </summary>
    Private ControlPropertiesNames() As String = {"Checked", "Text", "SelectedIndex"}

    Public Sub NotifyProperty(ByVal sender As Object, ByVal e As PropertyNotifyEventArgs)
        LastRequestedObject = sender
        LastRequestedProperty = e.RequestedPropertyName
    End Sub
    ''' <summary>
    ''' Binds the named control property to the object and property last recorded by NotifyProperty.
    ''' </summary>
    Public Overloads Sub Add(ByVal Control As Object, ByVal ControlPorperty As String, ByVal SettingObject As Object)
        Add(Control, ControlPorperty, LastRequestedObject, LastRequestedProperty)
    End Sub
    Public Overloads Sub Add(ByVal Control As Object, ByVal ControlPorperty As ControlProperties, ByVal SettingObject As Object)
        Add(Control, ControlPropertiesNames(ControlPorperty), LastRequestedObject, LastRequestedProperty)
    End Sub

    ''' <summary>
    ''' A checkbox binds through Checked and a text box through Text; both go through the enum
    ''' overload, so the setting side again comes from the last notification.
    ''' </summary>
    Public Overloads Sub Add(ByVal Control As CheckBox, ByVal SettingObject As Object)
        Add(CObj(Control), ControlProperties.Checked, SettingObject)
    End Sub
    Public Overloads Sub Add(ByVal Control As TextBox, ByVal SettingObject As Object)
        Add(CObj(Control), ControlProperties.Text, SettingObject)
    End Sub

    ''' <summary>
    ''' An empty or Nothing SettingProperty falls back to the last notified pair. The bind is stored
    ''' first, then ToControl shows the current setting in the control straight away.
    ''' </summary>
    Public Overloads Sub Add(ByVal Control As Object, ByVal ControlPorperty As String, ByVal SettingObject As Object, ByVal SettingProperty As String)
        Dim b As SetBinder.Bind
        If String.IsNullOrEmpty(SettingProperty) Then
            b = New Bind(Control, ControlPorperty, LastRequestedObject, LastRequestedProperty)
        Else
            b = New Bind(Control, ControlPorperty, SettingObject, SettingProperty)
        End If
        MyBase.Add(b)
        b.ToControl()
    End Sub

    ''' <summary>
    ''' ControlEvent and SettingEvent name the events to listen to; an empty name falls back inside
    ''' TryGetEvent to the property name plus Changed.
    ''' </summary>
    Public Overloads Sub Add(ByVal Control As Object, ByVal ControlProperty As String, ByVal ControlEvent As String, ByVal SettingObject As Object, ByVal SettingProperty As String, ByVal SettingEvent As String)
        If String.IsNullOrEmpty(SettingProperty) Then SettingProperty = LastRequestedProperty : SettingObject = Me.LastRequestedObject

        Dim b As New Bind(Control, ControlProperty, ControlEvent, SettingObject, SettingProperty, SettingEvent)
        MyBase.Add(b)
        b.ToControl()
    End Sub

    Public Overloads Sub Remove(ByVal Control As Object)
        ' Walks backwards so RemoveAt does not shift indices still to be visited; every bind
        ' holding this exact control is removed and disposed, which detaches its handlers.
        For i As Integer = Me.Count - 1 To 0 Step -1
            If Object.ReferenceEquals(Control, Me(i).Control) Then
                Dim control_to_dispose As Bind = Me(i)
                RemoveAt(i)
                control_to_dispose.Dispose()
            End If
        Next
    End Sub


    Friend Sub ToControls()
        For Each e In Me
            e.ToControl()
        Next
    End Sub

    Friend Sub ToSettings()
        For Each e In Me
            e.ToSetting()
        Next
    End Sub

    ''' <summary>
    ''' Property names must be public properties of the runtime types, since GetProperty returns
    ''' Nothing otherwise and ToControl or ToSetting would then throw.
    ''' </summary>
    Protected Friend Class Bind
        Implements IDisposable
        Private disposedValue As Boolean ' Для определения избыточных вызовов

        Public Control As Object
        Public SettingObject As Object

        Public ControlPorperty As System.Reflection.PropertyInfo
        Public SettingProperty As System.Reflection.PropertyInfo

        Public ControlEvent As System.Reflection.EventInfo
        Public SettingEvent As System.Reflection.EventInfo

        ''' <summary>
        ''' Kept as fields so Dispose removes the same delegate instances the constructors added.
        ''' </summary>
        Private ControlChangedDelegate As New EventHandler(AddressOf ControlChanged)
        Private SettingChangedDelegate As New EventHandler(AddressOf SettingChanged)

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    If ControlEvent IsNot Nothing Then ControlEvent.RemoveEventHandler(Control, ControlChangedDelegate)
                    If SettingEvent IsNot Nothing Then SettingEvent.RemoveEventHandler(SettingObject, SettingChangedDelegate)
                End If
            End If
            Me.disposedValue = True
        End Sub
        ' Этот код добавлен редактором Visual Basic, чтобы обеспечить правильную реализацию шаблона высвобождаемого класса.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Не изменяйте этот код. Поместите код очистки в процедуре Dispose (ByVal disposing как Boolean).
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Event lookup here uses only the naming rules, e.g. control property Checked looks for
        ''' CheckedChanged.
        ''' </summary>
        Public Sub New(ByVal Control As Object, ByVal ControlProperty As String, ByRef SettingObject As Object, ByVal SettingProperty As String)
            Me.Control = Control
            Me.ControlPorperty = Control.GetType.GetProperty(ControlProperty)
            Me.ControlEvent = TryGetEvent(Control, ControlProperty, "")

            Me.SettingObject = SettingObject
            Me.SettingProperty = SettingObject.GetType.GetProperty(SettingProperty)
            Me.SettingEvent = TryGetEvent(SettingObject, SettingProperty, "")

            If ControlEvent IsNot Nothing Then ControlEvent.AddEventHandler(Control, ControlChangedDelegate)
            If SettingEvent IsNot Nothing Then SettingEvent.AddEventHandler(SettingObject, SettingChangedDelegate)
        End Sub

        Public Sub New(ByVal Control As Object, ByVal ControlProperty As String, ByVal ControlEvent As String, ByVal SettingObject As Object, ByVal SettingProperty As String, ByVal SettingEvent As String)
            'Ищем свойства...
            Me.Control = Control
            Me.ControlPorperty = Control.GetType.GetProperty(ControlProperty)
            'Ищем события для синхронизации свойств...
            Me.ControlEvent = TryGetEvent(Control, ControlProperty, ControlEvent)

            Me.SettingObject = SettingObject
            Me.SettingProperty = SettingObject.GetType.GetProperty(SettingProperty)
            Me.SettingEvent = TryGetEvent(SettingObject, SettingProperty, SettingEvent)

            If Me.ControlEvent IsNot Nothing Then Me.ControlEvent.AddEventHandler(Control, ControlChangedDelegate)
            If Me.SettingEvent IsNot Nothing Then Me.SettingEvent.AddEventHandler(SettingObject, SettingChangedDelegate)
        End Sub

        Public Sub ToControl()
            Dim value = SettingProperty.GetValue(SettingObject, Nothing)
            ' CTypeDynamic converts to the control property's type, e.g. Integer 3 into Text
            ' becomes "3"; a value that cannot be converted throws.
            ControlPorperty.SetValue(Control, CTypeDynamic(value, ControlPorperty.PropertyType), Nothing)
        End Sub

        Public Sub ToSetting()
            Dim value = ControlPorperty.GetValue(Control, Nothing)
            SettingProperty.SetValue(SettingObject, CTypeDynamic(value, SettingProperty.PropertyType), Nothing)
        End Sub

        Private Sub ControlChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Setters such as those in AudioSettings raise their Changed event only when the value
            ' differs, so the echo back to the control stops after one round.
            ToSetting()
        End Sub

        Private Sub SettingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ToControl()
        End Sub

        Private Function TryGetEvent(ByVal c As Object, ByVal PropName As String, ByVal EventName As String) As System.Reflection.EventInfo
            Try
                ' An iSetBindable object always yields ControlValueChanged; otherwise the explicit
                ' EventName is tried, then PropName plus Changed, e.g. AudioDevice gives
                ' AudioDeviceChanged. With no match, values move only through ToControls and
                ' ToSettings.
                If TypeOf c Is iSetBindable Then Return DirectCast(c, iSetBindable).GetType.GetEvent("ControlValueChanged")
                Dim ev As EventInfo = Nothing
                If Not String.IsNullOrEmpty(EventName) Then ev = c.GetType.GetEvent(EventName)
                If ev IsNot Nothing Then Return ev
                'учтем название события
                EventName = PropName & "Changed"
                ev = c.GetType.GetEvent(EventName)
                If ev IsNot Nothing Then Return ev
                Return Nothing
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
                Return Nothing
            End Try
        End Function
    End Class

    Friend Enum ControlProperties
        [Checked]
        [Text]
        [SelectedIndex]
    End Enum
End Class
End Namespace
