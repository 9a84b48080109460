' Holds speech style settings (speed, pitch, silence before and after, and text announced before
' and after) and groups them into presets. Each style property getter first calls RequestCallback
' with a key string. Its setter stores the value and, only when SettingsContainer.IsDirty returns
' True, raises the matching Changed event and then calls ChangedCallback with that key. A preset's
' constructor builds seventeen styles, passes itself to each as the notify target, and registers
' them in a keyed collection that GetStyle searches by SpeechStyleID. Concrete presets give
' default values and ranges through overrides read during base construction, then change chosen
' styles in def().
Imports System.ComponentModel
Imports System.Xml.Serialization
Namespace belvinia.kbTextToSpeech


    ''' <summary>
    ''' A SpeechStyle whose IsRelative flag starts True in every constructor and, unlike the base,
    ''' can be changed afterwards. While the flag is True, css leaves out a Speed or Pitch of zero.
    ''' </summary>
    <Serializable()> _
    <XMLSerializable()> _
    Friend Class SpeechStyleRelative
        Inherits SpeechStyle
        ''' <summary>
        ''' Speed and Pitch stay at the base field defaults of 0.0, so a relative style built this
        ''' way adds no Speed or Pitch entry to css until one is set.
        ''' </summary>
        Sub New(ByVal t As SpeechStyleID)
            MyBase.New(t)
            _IsRelative = True
        End Sub

        Sub New(ByVal t As SpeechStyleID, ByVal Notify As iPropertyNotify)
            MyBase.New(t, Notify)
            _IsRelative = True
        End Sub

        ''' <summary>
        ''' The only overload that sets Speed and Pitch. The preset uses it for Foreign, which then
        ''' sets IsRelative to False.
        ''' </summary>
        Sub New(ByVal Speed As Single, ByVal Pitch As Single, ByVal t As SpeechStyleID, ByVal Notify As iPropertyNotify)
            MyBase.New(Speed, Pitch, t, Notify)
            _IsRelative = True
        End Sub

        ''' <summary>
        ''' Overloads hides the base read-only IsRelative for callers typed as SpeechStyleRelative.
        ''' Base code, css included, still calls the base getter, which reads _IsRelative without
        ''' RequestCallback. Both getters return the same field.
        ''' </summary>
        Public Overloads Property IsRelative As Boolean
            Get
                RequestCallback(Me, "IsRelative")
                Return _IsRelative
            End Get
            Set(value As Boolean)
                ' The field is assigned in both branches, so it always ends equal to value.
                ' IsRelativeChanged and ChangedCallback run only when IsDirty returns True.
                ' Raising goes through RaiseIsRelativeChanged because a derived class cannot raise
                ' a base class event directly.
                If SettingsContainer.IsDirty(value, _IsRelative) Then
                    _IsRelative = value
                    RaiseIsRelativeChanged()
                    ChangedCallback(Me, "IsRelative")
                Else
                    _IsRelative = value
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One named set of voice settings, keyed by its SpeechStyleID. Getters report reads through
    ''' RequestCallback, and setters report changes through a Changed event followed by
    ''' ChangedCallback.
    ''' </summary>
    <Serializable()> _
    <XMLSerializable()> _
    Friend Class SpeechStyle
        Inherits PropertyNotify
        Implements StyleUI.iKeyedItem(Of SpeechStyleID)
        ''' <summary>
        ''' A HashSet, so adding the same StyleControls instance twice keeps a single entry.
        ''' </summary>
        Friend Controls As New HashSet(Of StyleUI.StyleControls)


        Protected _Speed As Single = 0.0
        Public Property Speed As Single
            Get
                RequestCallback(Me, "Speed")
                Return _Speed
            End Get
            Set(ByVal value As Single)
                ' The same store-always, notify-on-dirty pattern as every setter in this class.
                ' Assigning an equal value raises no event.
                If SettingsContainer.IsDirty(value, _Speed) Then
                    _Speed = value
                    RaiseEvent SpeedChanged(Me, New System.EventArgs)
                    ChangedCallback(Me, "Speed")
                Else
                    _Speed = value
                End If

            End Set
        End Property
        Public Event SpeedChanged As EventHandler

        Protected _Pitch As Single = 0.0
        Public Property Pitch As Single
            Get
                RequestCallback(Me, "Pitch")
                Return _Pitch
            End Get
            Set(ByVal value As Single)
                If SettingsContainer.IsDirty(value, _Pitch) Then
                    _Pitch = value
                    RaiseEvent PitchChanged(Me, New System.EventArgs)
                    ChangedCallback(Me, "Pitch")
                Else
                    _Pitch = value
                End If
            End Set
        End Property
        Public Event PitchChanged As EventHandler

        Dim _ForeSilence As Integer = 0I
        Public Property ForeSilence As Integer
            Get
                ' The callback key is "PauseBefore", not the property name, and the setter reports
                ' its change under the same key. Any code that matches keys must use these
                ' strings. The same holds for AfterSilence ("PauseAfter") and for the two announce
                ' properties ("AnnounceBefore", "AnnounceAfter").
                RequestCallback(Me, "PauseBefore")
                Return _ForeSilence
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _ForeSilence) Then
                    _ForeSilence = value
                    RaiseEvent ForeSilenceChanged(Me, New System.EventArgs)
                    ChangedCallback(Me, "PauseBefore")
                Else
                    _ForeSilence = value
                End If
            End Set
        End Property
        Public Event ForeSilenceChanged As EventHandler

        Dim _AfterSilence As Integer = 0I
        Public Property AfterSilence As Integer
            Get
                RequestCallback(Me, "PauseAfter")
                Return _AfterSilence
            End Get
            Set(ByVal value As Integer)
                If SettingsContainer.IsDirty(value, _AfterSilence) Then
                    _AfterSilence = value
                    RaiseEvent AfterSilenceChanged(Me, New System.EventArgs)
                    ChangedCallback(Me, "PauseAfter")
                Else
                    _AfterSilence = value
                End If
            End Set
        End Property
        Public Event AfterSilenceChanged As EventHandler


        ''' <summary>
        ''' Starts as String.Empty, so css omits it until text is assigned. A null assignment is
        ''' also omitted, because css tests with IsNullOrEmpty.
        ''' </summary>
        Dim _ForeAnnounce As String = String.Empty
        Public Property ForeAnnounce As String
            Get
                RequestCallback(Me, "AnnounceBefore")
                Return _ForeAnnounce
            End Get
            Set(ByVal value As String)
                If SettingsContainer.IsDirty(value, _ForeAnnounce) Then
                    _ForeAnnounce = value
                    RaiseEvent ForeAnnounceChanged(Me, New System.EventArgs)
                    ChangedCallback(Me, "AnnounceBefore")
                Else
                    _ForeAnnounce = value
                End If
            End Set
        End Property
        Public Event ForeAnnounceChanged As EventHandler

        Dim _AfterAnnounce As String = String.Empty
        Public Property AfterAnnounce As String
            Get
                RequestCallback(Me, "AnnounceAfter")
                Return _AfterAnnounce
            End Get
            Set(ByVal value As String)
                If SettingsContainer.IsDirty(value, _AfterAnnounce) Then
                    _AfterAnnounce = value
                    RaiseEvent AfterAnnounceChanged(Me, New System.EventArgs)
                    ChangedCallback(Me, "AnnounceAfter")
                Else
                    _AfterAnnounce = value
                End If
            End Set
        End Property
        Public Event AfterAnnounceChanged As EventHandler

        ''' <summary>
        ''' Protected, so SpeechStyleRelative can set it. For a plain SpeechStyle it stays False,
        ''' because this property has no setter.
        ''' </summary>
        Protected _IsRelative As Boolean = False
        Public ReadOnly Property IsRelative As Boolean
            Get
                Return _IsRelative
            End Get
        End Property
        Public Event IsRelativeChanged As EventHandler
        Protected Sub RaiseIsRelativeChanged()
            RaiseEvent IsRelativeChanged(Me, New System.EventArgs)
        End Sub


        ''' <summary>
        ''' Speed and Pitch keep their 0.0 field defaults here. Only the four-argument overload sets
        ''' them.
        ''' </summary>
        Sub New(ByVal t As SpeechStyleID)
            MyBase.New()
            _Style = t
        End Sub

        Sub New(ByVal t As SpeechStyleID, ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
            _Style = t
        End Sub

        ''' <summary>
        ''' Writes _Pitch and _Speed directly and skips the property setters, so no Changed events
        ''' or callbacks fire while the style is being built.
        ''' </summary>
        Sub New(ByVal Speed As Single, ByVal Pitch As Single, ByVal t As SpeechStyleID, ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
            _Style = t

            _Pitch = Pitch
            _Speed = Speed
        End Sub

        ''' <summary>
        ''' Set only by the constructors. Key exposes it to the keyed collection that holds the
        ''' style.
        ''' </summary>
        Protected _Style As SpeechStyleID
        ReadOnly Property Key As SpeechStyleID Implements StyleUI.iKeyedItem(Of SpeechStyleID).Key
            Get
                Return _Style
            End Get
        End Property

        ''' <summary>
        ''' Returns the same text as the css getter. Each call goes through every property getter,
        ''' so each call also makes a RequestCallback for each property it reads.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return css
        End Function

        ''' <summary>
        ''' Builds "{name: value;...}" in a fixed order: ForeSilence, ForeAnnounce, IsRelative,
        ''' Speed, Pitch, AfterSilence, AfterAnnounce. Zero silences and empty announcements are
        ''' skipped. An absolute style always writes Speed and Pitch. A relative style writes them
        ''' only when they are non-zero. For example, relative with Pitch 10 and everything else
        ''' zero gives "{IsRelative: True;Pitch: 10;}". ELAN Narration gives "{Speed: 120;Pitch:
        ''' 100;AfterSilence: 500ms;}". String.Format uses the current culture, so decimals may
        ''' print with a comma.
        ''' </summary>
        Public Property css As String
            Get
                Dim rv As New System.Text.StringBuilder
                rv.Append("{")

                If ForeSilence <> 0 Then rv.Append(String.Format("ForeSilence: {0}ms;", ForeSilence))
                If Not String.IsNullOrEmpty(ForeAnnounce) Then rv.Append(String.Format("ForeAnnounce: ""{0}"";", ForeAnnounce))
                If IsRelative Then rv.Append("IsRelative: True;")
                ' CBool on a Single is True for any non-zero value. Or evaluates both sides, which
                ' is harmless because both are plain Booleans.
                If Not IsRelative Or CBool(Speed) Then rv.Append(String.Format("Speed: {0};", Speed))
                If Not IsRelative Or CBool(Pitch) Then rv.Append(String.Format("Pitch: {0};", Pitch))
                If AfterSilence <> 0 Then rv.Append(String.Format("AfterSilence: {0}ms;", AfterSilence))
                If Not String.IsNullOrEmpty(AfterAnnounce) Then rv.Append(String.Format("AfterAnnounce: ""{0}"";", AfterAnnounce))

                rv.Append("}")
                Return rv.ToString()
            End Get
            Set(value As String)

            End Set
        End Property

    End Class

    ''' <summary>
    ''' Base for the presets. It owns a fixed set of styles plus punctuation pauses. Subclasses
    ''' supply scales and defaults through the MustOverride members.
    ''' </summary>
    <Serializable()> _
    <XMLSerializable()> _
    Friend MustInherit Class SpeechStylePreset
        Inherits PropertyNotify
        Implements iPresetItem

        Public Property PresetName As String Implements iPresetItem.PresetName


        ''' <summary>
        ''' The six styles built with the absolute SpeechStyle type. The eleven below use
        ''' SpeechStyleRelative.
        ''' </summary>
        Public ReadOnly Block As SpeechStyle
        Public ReadOnly Dialog As SpeechStyle
        Public ReadOnly Narration As SpeechStyle
        Public ReadOnly Direct As SpeechStyle
        Public ReadOnly DirectAlt As SpeechStyle
        Public ReadOnly Author As SpeechStyle
        Public ReadOnly Foreign As SpeechStyleRelative
        Public ReadOnly Emphasis As SpeechStyleRelative
        Public ReadOnly Strong As SpeechStyleRelative
        Public ReadOnly Underline As SpeechStyleRelative
        Public ReadOnly Strike As SpeechStyleRelative
        Public ReadOnly Note As SpeechStyleRelative
        Public ReadOnly Brackets As SpeechStyleRelative
        Public ReadOnly SBrackets As SpeechStyleRelative
        Public ReadOnly Quote As SpeechStyleRelative
        Public ReadOnly Img As SpeechStyleRelative
        Public ReadOnly Url As SpeechStyleRelative

        Public ReadOnly Pauses As PuncPauses

        ''' <summary>
        ''' Nothing in this file clamps Speed or Pitch to these bounds or rounds them to the Decimal
        ''' counts. The values are only declared here for other code to read.
        ''' </summary>
        Friend MustOverride ReadOnly Property PitchMinimum As Single
        Friend MustOverride ReadOnly Property PitchMaximum As Single
        Friend MustOverride ReadOnly Property PitchDefault As Single
        Friend MustOverride ReadOnly Property SpeedMinimum As Single
        Friend MustOverride ReadOnly Property SpeedMaximum As Single
        Friend MustOverride ReadOnly Property SpeedDefault As Single
        Friend MustOverride ReadOnly Property PitchDecimal As Integer
        Friend MustOverride ReadOnly Property SpeedDecimal As Integer

        ''' <summary>
        ''' Runs before the derived constructor body, yet it already calls the derived SpeedDefault
        ''' and PitchDefault overrides. That works only because every override returns a constant.
        ''' An override that depended on a derived field would see that field unset here.
        ''' </summary>
        Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)

            Block = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.Block, Me)
            Dialog = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.Dialog, Me)
            Narration = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.Narration, Me)
            Direct = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.Direct, Me)
            DirectAlt = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.DirectAlt, Me)
            Author = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.Author, Me)

            ' Foreign uses the relative type but is turned absolute with the preset defaults. Its
            ' css therefore always shows Speed and Pitch.
            Foreign = New SpeechStyleRelative(SpeedDefault, PitchDefault, SpeechStyleID.Foreign, Me) With {.IsRelative = False}
            Emphasis = New SpeechStyleRelative(SpeechStyleID.Emphasis, Me)
            Strong = New SpeechStyleRelative(SpeechStyleID.Strong, Me)
            Underline = New SpeechStyleRelative(SpeechStyleID.Underline, Me)
            ' Property setters in With initializers run after construction, so unlike the Speed
            ' and Pitch constructor arguments, they can raise Changed events and call
            ' ChangedCallback. The %...% and #(...) sequences inside the announce texts are kept
            ' exactly as written.
            Strike = New SpeechStyleRelative(SpeechStyleID.Strike, Me) With {.IsRelative = True, .ForeAnnounce = " Зачеркнуто: "}
            Note = New SpeechStyleRelative(SpeechStyleID.Note, Me) With {.IsRelative = True, .ForeAnnounce = " (Примечание: %250% ", .AfterAnnounce = " ) "}
            ' css prints silences with an "ms" suffix. Brackets thus gets 300 before and 300
            ' after.
            Brackets = New SpeechStyleRelative(SpeechStyleID.Brackets, Me) With {.ForeSilence = 300, .AfterSilence = 300}
            SBrackets = New SpeechStyleRelative(SpeechStyleID.SBrackets, Me) With {.ForeSilence = 300, .AfterSilence = 300}
            Quote = New SpeechStyleRelative(SpeechStyleID.Quote, Me) With {.IsRelative = True}
            Img = New SpeechStyleRelative(SpeechStyleID.Img, Me) With {.IsRelative = True, .ForeAnnounce = "%300% Иллюстрация номер #(%img%,1,0). %150%"}
            Url = New SpeechStyleRelative(SpeechStyleID.Url, Me) With {.IsRelative = True, .ForeAnnounce = "%200% Ссылка номер #(%urln%,1,0): %urls% %150%"}

            Pauses = New PuncPauses(Me)

            ' Each style is added under its Key. GetStyle answers only for the seventeen IDs added
            ' here.
            Dim coll As New StyleUI.KeyedCollection(Of SpeechStyleID, SpeechStyle)
            coll.Add(Block)
            coll.Add(Narration)
            coll.Add(Dialog)
            coll.Add(Direct)
            coll.Add(DirectAlt)
            coll.Add(Author)
            coll.Add(Foreign)
            coll.Add(Emphasis)
            coll.Add(Strong)
            coll.Add(Underline)
            coll.Add(Strike)
            coll.Add(Note)
            coll.Add(Quote)
            coll.Add(Brackets)
            coll.Add(SBrackets)
            coll.Add(Img)
            coll.Add(Url)
            StyleCollection = coll
        End Sub
        ''' <summary>
        ''' Builds the same styles, pauses and collection as the Notify overload. The only
        ''' difference is that the base PropertyNotify is created without a notify target. Changes
        ''' to one constructor must be copied to the other.
        ''' </summary>
        Sub New()
            Block = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.Block, Me)
            Dialog = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.Dialog, Me)
            Narration = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.Narration, Me)
            Direct = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.Direct, Me)
            DirectAlt = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.DirectAlt, Me)
            Author = New SpeechStyle(SpeedDefault, PitchDefault, SpeechStyleID.Author, Me)

            Foreign = New SpeechStyleRelative(SpeedDefault, PitchDefault, SpeechStyleID.Foreign, Me) With {.IsRelative = False}
            Emphasis = New SpeechStyleRelative(SpeechStyleID.Emphasis, Me)
            Strong = New SpeechStyleRelative(SpeechStyleID.Strong, Me)
            Underline = New SpeechStyleRelative(SpeechStyleID.Underline, Me)
            Strike = New SpeechStyleRelative(SpeechStyleID.Strike, Me) With {.IsRelative = True, .ForeAnnounce = " Зачеркнуто: "}
            Note = New SpeechStyleRelative(SpeechStyleID.Note, Me) With {.IsRelative = True, .ForeAnnounce = " (Примечание: %250% ", .AfterAnnounce = " ) "}
            Brackets = New SpeechStyleRelative(SpeechStyleID.Brackets, Me) With {.ForeSilence = 300, .AfterSilence = 300}
            SBrackets = New SpeechStyleRelative(SpeechStyleID.SBrackets, Me) With {.ForeSilence = 300, .AfterSilence = 300}
            Quote = New SpeechStyleRelative(SpeechStyleID.Quote, Me) With {.IsRelative = True}
            Img = New SpeechStyleRelative(SpeechStyleID.Img, Me) With {.IsRelative = True, .ForeAnnounce = "%300% Иллюстрация номер #(%img%,1,0). %150%"}
            Url = New SpeechStyleRelative(SpeechStyleID.Url, Me) With {.IsRelative = True, .ForeAnnounce = "%200% Ссылка номер #(%urln%,1,0): %urls% %150%"}

            Pauses = New PuncPauses(Me)

            Dim coll As New StyleUI.KeyedCollection(Of SpeechStyleID, SpeechStyle)
            coll.Add(Block)
            coll.Add(Narration)
            coll.Add(Dialog)
            coll.Add(Direct)
            coll.Add(DirectAlt)
            coll.Add(Author)
            coll.Add(Foreign)
            coll.Add(Emphasis)
            coll.Add(Strong)
            coll.Add(Underline)
            coll.Add(Strike)
            coll.Add(Note)
            coll.Add(Quote)
            coll.Add(Brackets)
            coll.Add(SBrackets)
            coll.Add(Img)
            coll.Add(Url)
            StyleCollection = coll
        End Sub

        Protected ReadOnly StyleCollection As StyleUI.KeyedCollection(Of SpeechStyleID, SpeechStyle)
        ''' <summary>
        ''' A try-get lookup. On a hit it fills the ByRef Style and returns True. On a miss it
        ''' returns False and leaves Style as the caller passed it.
        ''' </summary>
        Friend Function GetStyle(ByVal StyleType As SpeechStyleID, ByRef Style As SpeechStyle) As Boolean
            If StyleCollection.Contains(StyleType) Then
                Style = StyleCollection(StyleType)
                Return True
            End If
            Return False
        End Function

    End Class

    ''' <summary>
    ''' Preset with whole-number scales. Both defaults are 100, speed runs from 10 to 500, pitch
    ''' runs from 10 to 300, and neither uses decimals.
    ''' </summary>
    <Serializable()> _
    <XMLSerializable()> _
    Friend Class SpeechStylePresetELAN : Inherits SpeechStylePreset
        Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
            def()
        End Sub
        Sub New()
            MyBase.New()
            def()
        End Sub
        ''' <summary>
        ''' Runs after the base constructor, so every style already exists. Values go through the
        ''' setters and can therefore trigger change notifications. Block, Dialog and Foreign keep
        ''' the defaults of 100/100. The relative styles get signed amounts, e.g. Strong ends with
        ''' Speed -5 and Pitch -10.
        ''' </summary>
        Private Sub def()
            Narration.Speed = 120
            Narration.Pitch = 100
            Narration.AfterSilence = 500

            Direct.Speed = 132
            Direct.Pitch = 124
            Direct.AfterSilence = 350

            DirectAlt.Speed = 128
            DirectAlt.Pitch = 112
            DirectAlt.AfterSilence = 350

            Author.Speed = 125
            Author.Pitch = 90
            Author.AfterSilence = 300

            Emphasis.Pitch = 10
            Strong.Pitch = -10
            Strong.Speed = -5
            Underline.Pitch = 5
            Strike.Speed = 15
            Strike.Pitch = -10
        End Sub

        Friend Overrides ReadOnly Property PitchDecimal As Integer
            Get
                Return 0
            End Get
        End Property

        Friend Overrides ReadOnly Property PitchMaximum As Single
            Get
                Return 300.0
            End Get
        End Property

        Friend Overrides ReadOnly Property PitchMinimum As Single
            Get
                Return 10.0
            End Get
        End Property

        Friend Overrides ReadOnly Property SpeedDecimal As Integer
            Get
                Return 0
            End Get
        End Property
        Friend Overrides ReadOnly Property SpeedMaximum As Single
            Get
                Return 500.0
            End Get
        End Property

        Friend Overrides ReadOnly Property SpeedMinimum As Single
            Get
                Return 10.0
            End Get
        End Property

        Friend Overrides ReadOnly Property PitchDefault As Single
            Get
                Return 100.0
            End Get
        End Property

        Friend Overrides ReadOnly Property SpeedDefault As Single
            Get
                Return 100.0
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Preset on a fractional speed scale: default 1.0, range 0 to 10, two decimals. Pitch runs
    ''' from -2 to 2, defaults to 0, and uses no decimals.
    ''' </summary>
    <Serializable()> _
    <XMLSerializable()> _
    Friend Class SpeechStylePresetSSML : Inherits SpeechStylePreset
        Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
            def()
        End Sub
        Sub New()
            MyBase.New()
            def()
        End Sub
        ''' <summary>
        ''' Block, Dialog and Foreign keep Speed 1.0 and Pitch 0. Direct.Pitch is set to 0, which
        ''' equals its constructed value. Relative amounts such as Strong.Speed -0.05 use the same
        ''' two-decimal speed scale.
        ''' </summary>
        Private Sub def()
            Narration.Speed = 1.0
            Narration.Pitch = -1.0
            Direct.Speed = 1.32
            Direct.Pitch = 0
            DirectAlt.Speed = 1.28
            DirectAlt.Pitch = 1.0
            Author.Speed = 1.25
            Author.Pitch = -1.0
            Emphasis.Pitch = 1
            Strong.Pitch = -1
            Strong.Speed = -0.05
            Underline.Pitch = 1
            Strike.Speed = 0.15
            Strike.Pitch = -1
        End Sub
        Friend Overrides ReadOnly Property PitchDecimal As Integer
            Get
                Return 0
            End Get
        End Property

        Friend Overrides ReadOnly Property PitchMaximum As Single
            Get
                Return +2.0
            End Get
        End Property

        Friend Overrides ReadOnly Property PitchMinimum As Single
            Get
                Return -2.0
            End Get
        End Property

        Friend Overrides ReadOnly Property SpeedDecimal As Integer
            Get
                Return 2
            End Get
        End Property
        Friend Overrides ReadOnly Property SpeedMaximum As Single
            Get
                Return 10.0
            End Get
        End Property

        Friend Overrides ReadOnly Property SpeedMinimum As Single
            Get
                Return 0.0
            End Get
        End Property

        Friend Overrides ReadOnly Property PitchDefault As Single
            Get
                Return 0.0
            End Get
        End Property

        Friend Overrides ReadOnly Property SpeedDefault As Single
            Get
                Return 1.0
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Preset centred on zero. Speed and pitch both default to 0 and range from -50 to 50 with no
    ''' decimals. Absolute styles left untouched by def therefore keep Speed 0 and Pitch 0.
    ''' </summary>
    <Serializable()> _
    <XMLSerializable()> _
    Friend Class SpeechStylePresetSXML : Inherits SpeechStylePreset
        Sub New(ByVal Notify As iPropertyNotify)
            MyBase.New(Notify)
            def()
        End Sub
        Sub New()
            MyBase.New()
            def()
        End Sub
        ''' <summary>
        ''' Block, Dialog and Foreign stay at 0/0. Because they are absolute, css still prints
        ''' "Speed: 0;Pitch: 0;" for them. Narration.Pitch is set to 0, the value it already holds.
        ''' </summary>
        Private Sub def()
            Narration.Speed = 2
            Narration.Pitch = 0
            Direct.Speed = 3
            Direct.Pitch = 1
            DirectAlt.Speed = 3
            DirectAlt.Pitch = 2
            Author.Speed = 2
            Author.Pitch = -1
            Emphasis.Pitch = 1
            Strong.Pitch = -1
            Strong.Speed = -1
            Underline.Pitch = 1
            Strike.Speed = 1
            Strike.Pitch = -1
        End Sub
        Friend Overrides ReadOnly Property PitchDecimal As Integer
            Get
                Return 0
            End Get
        End Property

        Friend Overrides ReadOnly Property PitchMaximum As Single
            Get
                Return 50.0
            End Get
        End Property

        Friend Overrides ReadOnly Property PitchMinimum As Single
            Get
                Return -50.0
            End Get
        End Property

        Friend Overrides ReadOnly Property SpeedDecimal As Integer
            Get
                Return 0
            End Get
        End Property
        Friend Overrides ReadOnly Property SpeedMaximum As Single
            Get
                Return 50.0
            End Get
        End Property

        Friend Overrides ReadOnly Property SpeedMinimum As Single
            Get
                Return -50.0
            End Get
        End Property

        Friend Overrides ReadOnly Property PitchDefault As Single
            Get
                Return 0.0
            End Get
        End Property

        Friend Overrides ReadOnly Property SpeedDefault As Single
            Get
                Return 0.0
            End Get
        End Property
    End Class
End Namespace
