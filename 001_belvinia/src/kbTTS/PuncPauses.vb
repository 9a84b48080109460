' Stores one pause value per punctuation mark and for empty lines. Each getter calls
' RequestCallback with the property name before returning the field. Each setter stores the value
' in either case. Only when SettingsContainer.IsDirty reports a change does it also raise the
' property's own Changed event and then call ChangedCallback with the name. Rewriting an equal
' value therefore notifies nobody.
Imports belvinia.kbTTS

Namespace belvinia.kbTTS

    ''' <summary>
    ''' Процент времени, на который задерживается воспроизведение при появлении знака пунктуации
    ''' </summary>
    <Serializable()>
    <XMLSerializable>
    Friend Class PuncPauses
        Inherits PropertyNotify


        ''' <summary>
        ''' Passes the notification target to PropertyNotify, which the callbacks in each accessor
        ''' rely on.
        ''' </summary>
        Public Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
        End Sub

        ''' <summary>
        ''' Builds the object with no notification target.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' The default of 0 adds no delay after a comma; colon and semicolon also default to 0.
        ''' </summary>
        Private _Comma As Integer = 0
        Public Event CommaChanged As EventHandler
        Public Property Comma() As Integer
            Get
                ' The name string must match the property exactly, because it is the only thing
                ' the callback receives to identify the value.
                RequestCallback(Me, "Comma")
                Return _Comma
            End Get
            Set(ByVal value As Integer)
                ' The field is assigned before the event and callback run, so handlers that read
                ' Comma back already see the new value.
                If SettingsContainer.IsDirty(value, _Comma) Then
                    _Comma = value
                    RaiseEvent CommaChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Comma")
                Else
                    _Comma = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same read, compare, notify pattern as Comma, with the default of 0.
        ''' </summary>
        Private _Colon As Integer = 0
        Public Event ColonChanged As EventHandler
        Public Property Colon() As Integer
            Get
                RequestCallback(Me, "Colon")
                Return _Colon
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _Colon) Then
                    _Colon = value
                    RaiseEvent ColonChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Colon")
                Else
                    _Colon = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' A full stop delays by 150 by default, the same as the exclamation and question marks.
        ''' </summary>
        Private _Dot As Integer = 150
        Public Event DotChanged As EventHandler
        Public Property Dot() As Integer
            Get
                RequestCallback(Me, "Dot")
                Return _Dot
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _Dot) Then
                    _Dot = value
                    RaiseEvent DotChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Dot")
                Else
                    _Dot = value
                End If
            End Set
        End Property


        ''' <summary>
        ''' An ellipsis defaults to 400, longer than any single end-of-sentence mark.
        ''' </summary>
        Private _Ellip As Integer = 400
        Public Event EllipChanged As EventHandler
        Public Property Ellip() As Integer
            Get
                RequestCallback(Me, "Ellip")
                Return _Ellip
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _Ellip) Then
                    _Ellip = value
                    RaiseEvent EllipChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Ellip")
                Else
                    _Ellip = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as the other properties; the default of 150 matches Dot and Quest.
        ''' </summary>
        Private _Excl As Integer = 150
        Public Event ExclChanged As EventHandler
        Public Property Excl() As Integer
            Get
                RequestCallback(Me, "Excl")
                Return _Excl
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _Excl) Then
                    _Excl = value
                    RaiseEvent ExclChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Excl")
                Else
                    _Excl = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The question mark default of 150 also matches Dot.
        ''' </summary>
        Private _Quest As Integer = 150
        Public Event QuestChanged As EventHandler
        Public Property Quest() As Integer
            Get
                RequestCallback(Me, "Quest")
                Return _Quest
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _Quest) Then
                    _Quest = value
                    RaiseEvent QuestChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Quest")
                Else
                    _Quest = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The semicolon default of 0, like Comma and Colon, adds no extra pause.
        ''' </summary>
        Private _Semicol As Integer = 0
        Public Event SemicolChanged As EventHandler
        Public Property Semicol() As Integer
            Get
                RequestCallback(Me, "Semicol")
                Return _Semicol
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _Semicol) Then
                    _Semicol = value
                    RaiseEvent SemicolChanged(Me, New EventArgs)
                    ChangedCallback(Me, "Semicol")
                Else
                    _Semicol = value
                End If
            End Set
        End Property


        ''' <summary>
        ''' Empty lines default to 500, the longest pause of all.
        ''' </summary>
        Private _EmptyLine As Integer = 500
        Public Event EmptyLineChanged As EventHandler
        Public Property EmptyLine() As Integer
            Get
                RequestCallback(Me, "EmptyLine")
                Return _EmptyLine
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _EmptyLine) Then
                    _EmptyLine = value
                    RaiseEvent EmptyLineChanged(Me, New EventArgs)
                    ChangedCallback(Me, "EmptyLine")
                Else
                    _EmptyLine = value
                End If
            End Set
        End Property

    End Class


End Namespace
