' Holds the pause lengths in milliseconds that speech output uses before punctuation marks and
' between empty lines, as a serializable settings object built on PropertyNotify. Every property
' follows one pattern. The getter reports the read through RequestCallback with the property's
' name before returning the field. The setter asks SettingsContainer.IsDirty whether the value
' changed, and only then raises that property's own Changed event followed by ChangedCallback. The
' name strings passed to both callbacks match the property names, so renaming a property means
' renaming its string too.
Namespace belvinia.kbTextToSpeech
<System.Serializable()> _
<XMLSerializable()> _
Friend Class PuncPauses
    Inherits PropertyNotify

    ''' <summary>
    ''' Binds the instance to the given notifier through the base constructor.
    ''' </summary>
    Public Sub New(Notify As iPropertyNotify)
        MyBase.New(Notify)
    End Sub

    ''' <summary>
    ''' Builds an instance without passing a notifier to the base. The field defaults below still
    ''' apply.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Длительность паузы перед запятой
    ''' В миллисекундах
    ''' </summary>
    Private _Comma As Integer = 0
    ''' <summary>
    ''' Pause before a comma, defaulting to 0 ms.
    ''' </summary>
    Public Property Comma As Integer
        Get
            RequestCallback(Me, "Comma")
            Return _Comma
        End Get
        Set(value As Integer)
            ' A value reported as changed raises CommaChanged first and ChangedCallback second, so
            ' event handlers run before the callback. An unchanged value is stored without
            ' notifying anyone.
            If SettingsContainer.IsDirty(value, _Comma) Then
                _Comma = value
                RaiseEvent CommaChanged(Me, New EventArgs)
                ChangedCallback(Me, "Comma")
            Else
                _Comma = value
            End If
        End Set
    End Property


    Public Event CommaChanged As EventHandler


    ''' <summary>
    ''' Длительность паузы перед двоеточием
    ''' В миллисекундах
    ''' </summary>
    Private _Colon As Integer = 0
    ''' <summary>
    ''' Same pattern as Comma, also defaulting to 0 ms.
    ''' </summary>
    Public Property Colon As Integer
        Get
            RequestCallback(Me, "Colon")
            Return _Colon
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(value, _Colon) Then
                _Colon = value
                RaiseEvent ColonChanged(Me, New EventArgs)
                ChangedCallback(Me, "Colon")
            Else
                _Colon = value
            End If
        End Set
    End Property


    Public Event ColonChanged As EventHandler

    ''' <summary>
    ''' Длительность паузы перед точкой
    ''' В миллисекундах
    ''' </summary>
    Private _Dot As Integer = 150
    ''' <summary>
    ''' Defaults to 150 ms, the same as Excl and Quest, so a sentence end pauses equally whichever
    ''' mark closes it.
    ''' </summary>
    Public Property Dot As Integer
        Get
            RequestCallback(Me, "Dot")
            Return _Dot
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(value, _Dot) Then
                _Dot = value
                RaiseEvent DotChanged(Me, New EventArgs)
                ChangedCallback(Me, "Dot")
            Else
                _Dot = value
            End If
        End Set
    End Property


    Public Event DotChanged As EventHandler

    ''' <summary>
    ''' Длительность паузы перед многоточием
    ''' В миллисекундах
    ''' </summary>
    Private _Ellip As Integer = 400
    ''' <summary>
    ''' Defaults to 400 ms, the longest punctuation pause here, so an ellipsis holds longer than a
    ''' full stop (400 against 150).
    ''' </summary>
    Public Property Ellip As Integer
        Get
            RequestCallback(Me, "Ellip")
            Return _Ellip
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(value, _Ellip) Then
                _Ellip = value
                RaiseEvent EllipChanged(Me, New EventArgs)
                ChangedCallback(Me, "Ellip")
            Else
                _Ellip = value
            End If
        End Set
    End Property


    Public Event EllipChanged As EventHandler

    ''' <summary>
    ''' Длительность паузы перед восклицательным знаком
    ''' В миллисекундах
    ''' </summary>
    Private _Excl As Integer = 150
    ''' <summary>
    ''' Exclamation mark pause, matching Dot at 150 ms by default.
    ''' </summary>
    Public Property Excl As Integer
        Get
            RequestCallback(Me, "Excl")
            Return _Excl
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(value, _Excl) Then
                _Excl = value
                RaiseEvent ExclChanged(Me, New EventArgs)
                ChangedCallback(Me, "Excl")
            Else
                _Excl = value
            End If
        End Set
    End Property


    Public Event ExclChanged As EventHandler

    ''' <summary>
    ''' Длительность паузы перед вопросительным знаком
    ''' В миллисекундах
    ''' </summary>
    Private _Quest As Integer = 150
    ''' <summary>
    ''' Question mark pause, also 150 ms by default.
    ''' </summary>
    Public Property Quest As Integer
        Get
            RequestCallback(Me, "Quest")
            Return _Quest
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(value, _Quest) Then
                _Quest = value
                RaiseEvent QuestChanged(Me, New EventArgs)
                ChangedCallback(Me, "Quest")
            Else
                _Quest = value
            End If
        End Set
    End Property


    Public Event QuestChanged As EventHandler

    ''' <summary>
    ''' Длительность паузы перед точкой-запятой
    ''' В миллисекундах
    ''' </summary>
    Private _Semicol As Integer = 0
    ''' <summary>
    ''' Semicolon pause, defaulting to 0 ms like Comma and Colon.
    ''' </summary>
    Public Property Semicol As Integer
        Get
            RequestCallback(Me, "Semicol")
            Return _Semicol
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(value, _Semicol) Then
                _Semicol = value
                RaiseEvent SemicolChanged(Me, New EventArgs)
                ChangedCallback(Me, "Semicol")
            Else
                _Semicol = value
            End If
        End Set
    End Property


    Public Event SemicolChanged As EventHandler

    ''' <summary>
    ''' Длительность паузы между пустыми строками текста
    ''' В миллисекундах
    ''' </summary>
    Private _EmptyLine As Integer = 500
    ''' <summary>
    ''' Pause between empty lines of text, defaulting to 500 ms, longer than any punctuation
    ''' default.
    ''' </summary>
    Public Property EmptyLine As Integer
        Get
            RequestCallback(Me, "EmptyLine")
            Return _EmptyLine
        End Get
        Set(value As Integer)
            If SettingsContainer.IsDirty(value, _EmptyLine) Then
                _EmptyLine = value
                RaiseEvent EmptyLineChanged(Me, New EventArgs)
                ChangedCallback(Me, "EmptyLine")
            Else
                _EmptyLine = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Raised only when IsDirty reports a change, always before ChangedCallback for "EmptyLine".
    ''' </summary>
    Public Event EmptyLineChanged As EventHandler

End Class
End Namespace
