' Holds the import options as a settings object: each value sits in a private field with a default
' and is exposed through a property that reports reads and writes. Each getter calls the inherited
' RequestCallback with its own name before returning the field. Each setter stores the value, and
' only when SettingsContainer.IsDirty reports a difference does it raise that property's own
' Changed event and then call the inherited ChangedCallback. The constructor passes the
' iPropertyNotify to the PropertyNotify base and fills ChapterSplitPatterns with seven regular
' expressions, each paired with a Boolean flag.
Imports belvinia.kbSettingsElements

Namespace belvinia.kbSettingsElements
''' <summary>
''' Serializable lets the standard .NET formatters persist the private fields, so field names and
''' types are part of the stored shape, and renaming one breaks reading data stored before the
''' rename.
''' </summary>
<Serializable>
<XMLSerializable>
Friend Class Importsettings
    Inherits PropertyNotify

    ''' <summary>
    ''' ReadOnly fixes only the reference after the constructor, so entries can still be added,
    ''' removed or re-flagged through the list itself. Unlike the other settings, it has no getter
    ''' callback or Changed event, so edits to its contents go unreported by this class.
    ''' </summary>
    Public ReadOnly ChapterSplitPatterns As CheckedList(Of String)

    ''' <summary>
    ''' Each field below is a property's starting value, and setters compare against it through
    ''' IsDirty. The spaces inside the two note strings are part of their values and must be kept
    ''' when editing these defaults.
    ''' </summary>
    Private _fb2notepost As String = ". "
    Private _fb2notepre As String = " (Примечание.) "
    Private _DialogAn As Boolean = True
    Private _Dict As Boolean = True
    Private _DictNum As Boolean = True
    Private _DictNumRoman As Boolean = True
    ''' <summary>
    ''' _TBmode, _FB2Notes, _FindChapters and _SplitMode are Integers rather than Booleans, so each
    ''' can hold more than two choices; of these four, only _FB2Notes starts away from zero, at 1.
    ''' </summary>
    Private _TBmode As Integer = 0
    Private _FB2Annotation As Boolean = False
    Private _FB2Cover As Boolean = True
    Private _FB2Notes As Integer = 1
    Private _FB2Section As Boolean = True
    Private _FB2SubSection As Boolean = False
    Private _FB2Pictures As Boolean = True
    Private _HTMLSplitbyheadres As Boolean = False
    Private _HTMLFromatting As Boolean = True
    Private _FB2Fromatting As Boolean = True
    Private _FindChapters As Integer = 0
    ''' <summary>
    ''' The three split numbers are Decimal, not Integer, so fractional values pass through the
    ''' setters unchanged; SplitCount starts at 4, while SplitMinimum and SplitSize both start at
    ''' 500.
    ''' </summary>
    Private _SplitCount As Decimal = 4
    Private _SplitMinimum As Decimal = 500
    Private _SplitMode As Integer = 0
    Private _SplitSize As Decimal = 500
    Private _SplitAuto As String = ""

    ''' <summary>
    ''' VB requires MyBase.New as the first statement, so the base receives Notify before the
    ''' pattern list exists.
    ''' </summary>
    Public Sub New(ByVal Notify As iPropertyNotify)
        MyBase.New(Notify)

        ' The list is created per instance, so every new Importsettings gets its own seven default
        ' patterns: five added with True and two with False.
        ChapterSplitPatterns = New CheckedList(Of String)
        ' Matches optional leading spaces, then one of six listed words in either case form,
        ' optional spaces, and then digits, a Cyrillic word ending in "ая" or "ья", or Roman
        ' numerals built from I, V and X, with anything after it. "Глава 3", "Глава3" and "Книга
        ' IV" all match, because " *" allows zero spaces.
        ChapterSplitPatterns.Add(True, "^ *(Глава|ГЛАВА|Книга|КНИГА|Часть|ЧАСТЬ) *([0-9]+|[А-ЯЁа-яё]+(ая|АЯ|ья|ЬЯ)|[IVX]+).*$")
        ' There is no end anchor, so only the start of the line must match; a line that begins
        ' with one of the four words matches however it continues.
        ChapterSplitPatterns.Add(True, "^ *(Пролог|ПРОЛОГ|Эпилог|ЭПИЛОГ)")
        ' The "(?# ...)" group is a .NET inline comment that the matcher ignores. The rest matches
        ' optional spaces and three asterisks with at most one space between each, so both "***"
        ' and "* * *" match.
        ChapterSplitPatterns.Add(True, "(?# Разделитель * * * )^ *\* ?\* ?\*")
        ' Needs digits, a period, then at least one more character: "12. Title" matches, but "12."
        ' alone fails because ".+" needs a character after the period.
        ChapterSplitPatterns.Add(True, "(?# Цифра с точкой в начале строки)^\d+\..+$")
        ' The period is optional here, which makes the pattern much broader than the one above:
        ' "2024" matches, since "\d+" takes "202" and ".+" takes "4". Any line that starts with a
        ' digit and is at least two characters long therefore qualifies.
        ChapterSplitPatterns.Add(False, "(?# Цифра в начале строки)^\d+\.?.+$")
        ' The lookbehind requires three CR LF pairs directly before the match position, so only
        ' text after two blank lines qualifies. The class then allows 1 to 30 word characters,
        ' spaces, commas, periods, question marks or exclamation marks. With no end anchor, a
        ' longer line still matches its first 30 such characters.
        ChapterSplitPatterns.Add(True, "(?#Заголовок после двух пустых строк)(?<=(\r\n){3})^[\w ,\.\?\!]{1,30}")
        ' After the same three-CR LF lookbehind, one word character or digit after optional spaces
        ' is enough, so almost any paragraph that follows two blank lines matches. The trailing
        ' "(?#***)" is an ignored comment group.
        ChapterSplitPatterns.Add(False, "(?#Абзац после двух пустых строк)(?<=(\r\n){3})^ *[\w\d](?#***)")

    End Sub

    ''' <summary>
    ''' Every property from here down repeats this shape. The string passed to RequestCallback and
    ''' ChangedCallback is a literal copy of the property name, so renaming a property requires
    ''' changing both literals by hand.
    ''' </summary>
    Public Property fb2notepost As String
        Get
            ' The field is read only after RequestCallback returns, so the returned value reflects
            ' any assignment that callback makes through the setter.
            RequestCallback(Me, "fb2notepost")
            Return _fb2notepost
        End Get
        Set(ByVal value As String)
            ' Both branches store value, so the field always ends up holding what was assigned;
            ' IsDirty decides only whether the event and callback fire. For example, with the
            ' default ". " in place, assigning ". " again takes the Else branch when IsDirty
            ' reports no difference, and nobody is notified.
            If SettingsContainer.IsDirty(Of String)(value, _fb2notepost) Then
                _fb2notepost = value
                ' The field is updated before the event and callback run, so handlers that read
                ' the property see the new value. If a handler throws, ChangedCallback is not
                ' reached, but the field keeps the new value.
                RaiseEvent fb2notepostChanged(Me, New EventArgs())
                ChangedCallback(Me, "fb2notepost")
            Else
                _fb2notepost = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each property has its own EventHandler, raised with empty EventArgs, so a listener learns
    ''' which setting changed only from which event it subscribed to.
    ''' </summary>
    Public Event fb2notepostChanged As EventHandler

    Public Property fb2notepre As String
        Get
            RequestCallback(Me, "fb2notepre")
            Return _fb2notepre
        End Get
        Set(ByVal value As String)
            If SettingsContainer.IsDirty(Of String)(value, _fb2notepre) Then
                _fb2notepre = value
                RaiseEvent fb2notepreChanged(Me, New EventArgs())
                ChangedCallback(Me, "fb2notepre")
            Else
                _fb2notepre = value
            End If
        End Set
    End Property
    Public Event fb2notepreChanged As EventHandler

    Public Property DialogAn As Boolean
        Get
            RequestCallback(Me, "DialogAn")
            Return _DialogAn
        End Get
        Set(ByVal value As Boolean)
            ' Boolean settings pass Of Boolean to IsDirty; otherwise they follow the same
            ' store-then-notify order as the string ones.
            If SettingsContainer.IsDirty(Of Boolean)(value, _DialogAn) Then
                _DialogAn = value
                RaiseEvent DialogAnChanged(Me, New EventArgs())
                ChangedCallback(Me, "DialogAn")
            Else
                _DialogAn = value
            End If
        End Set
    End Property
    Public Event DialogAnChanged As EventHandler

    Public Property Dict As Boolean
        Get
            RequestCallback(Me, "Dict")
            Return _Dict
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _Dict) Then
                _Dict = value
                RaiseEvent DictChanged(Me, New EventArgs())
                ChangedCallback(Me, "Dict")
            Else
                _Dict = value
            End If
        End Set
    End Property
    Public Event DictChanged As EventHandler

    Public Property DictNum As Boolean
        Get
            RequestCallback(Me, "DictNum")
            Return _DictNum
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _DictNum) Then
                _DictNum = value
                RaiseEvent DictNumChanged(Me, New EventArgs())
                ChangedCallback(Me, "DictNum")
            Else
                _DictNum = value
            End If
        End Set
    End Property
    Public Event DictNumChanged As EventHandler

    Public Property DictNumRoman As Boolean
        Get
            RequestCallback(Me, "DictNumRoman")
            Return _DictNumRoman
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _DictNumRoman) Then
                _DictNumRoman = value
                RaiseEvent DictNumRomanChanged(Me, New EventArgs())
                ChangedCallback(Me, "DictNumRoman")
            Else
                _DictNumRoman = value
            End If
        End Set
    End Property
    Public Event DictNumRomanChanged As EventHandler

    Public Property TBmode As Integer
        Get
            RequestCallback(Me, "TBmode")
            Return _TBmode
        End Get
        Set(ByVal value As Integer)
            ' No range is checked: any Integer, including a negative one, is stored as given. The
            ' same holds for FB2Notes, FindChapters and SplitMode.
            If SettingsContainer.IsDirty(Of Integer)(value, _TBmode) Then
                _TBmode = value
                RaiseEvent TBmodeChanged(Me, New EventArgs())
                ChangedCallback(Me, "TBmode")
            Else
                _TBmode = value
            End If
        End Set
    End Property
    Public Event TBmodeChanged As EventHandler

    Public Property FB2Annotation As Boolean
        Get
            RequestCallback(Me, "FB2Annotation")
            Return _FB2Annotation
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _FB2Annotation) Then
                _FB2Annotation = value
                RaiseEvent FB2AnnotationChanged(Me, New EventArgs())
                ChangedCallback(Me, "FB2Annotation")
            Else
                _FB2Annotation = value
            End If
        End Set
    End Property
    Public Event FB2AnnotationChanged As EventHandler

    Public Property FB2Cover As Boolean
        Get
            RequestCallback(Me, "FB2Cover")
            Return _FB2Cover
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _FB2Cover) Then
                _FB2Cover = value
                RaiseEvent FB2CoverChanged(Me, New EventArgs())
                ChangedCallback(Me, "FB2Cover")
            Else
                _FB2Cover = value
            End If
        End Set
    End Property
    Public Event FB2CoverChanged As EventHandler

    Public Property FB2Notes As Integer
        Get
            RequestCallback(Me, "FB2Notes")
            Return _FB2Notes
        End Get
        Set(ByVal value As Integer)
            ' Because the default is 1, a fresh instance given 1 keeps its starting value, and any
            ' notification then depends only on IsDirty's result.
            If SettingsContainer.IsDirty(Of Integer)(value, _FB2Notes) Then
                _FB2Notes = value
                RaiseEvent FB2NotesChanged(Me, New EventArgs())
                ChangedCallback(Me, "FB2Notes")
            Else
                _FB2Notes = value
            End If
        End Set
    End Property
    Public Event FB2NotesChanged As EventHandler

    Public Property FB2Section As Boolean
        Get
            RequestCallback(Me, "FB2Section")
            Return _FB2Section
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _FB2Section) Then
                _FB2Section = value
                RaiseEvent FB2SectionChanged(Me, New EventArgs())
                ChangedCallback(Me, "FB2Section")
            Else
                _FB2Section = value
            End If
        End Set
    End Property
    Public Event FB2SectionChanged As EventHandler

    Public Property FB2SubSection As Boolean
        Get
            RequestCallback(Me, "FB2SubSection")
            Return _FB2SubSection
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _FB2SubSection) Then
                _FB2SubSection = value
                RaiseEvent FB2SubSectionChanged(Me, New EventArgs())
                ChangedCallback(Me, "FB2SubSection")
            Else
                _FB2SubSection = value
            End If
        End Set
    End Property
    Public Event FB2SubSectionChanged As EventHandler

    Public Property FB2Pictures As Boolean
        Get
            RequestCallback(Me, "FB2Pictures")
            Return _FB2Pictures
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _FB2Pictures) Then
                _FB2Pictures = value
                RaiseEvent FB2PicturesChanged(Me, New EventArgs())
                ChangedCallback(Me, "FB2Pictures")
            Else
                _FB2Pictures = value
            End If
        End Set
    End Property
    Public Event FB2PicturesChanged As EventHandler

    Public Property HTMLSplitbyheadres As Boolean
        Get
            RequestCallback(Me, "HTMLSplitbyheadres")
            Return _HTMLSplitbyheadres
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _HTMLSplitbyheadres) Then
                _HTMLSplitbyheadres = value
                RaiseEvent HTMLSplitbyheadresChanged(Me, New EventArgs())
                ChangedCallback(Me, "HTMLSplitbyheadres")
            Else
                _HTMLSplitbyheadres = value
            End If
        End Set
    End Property
    Public Event HTMLSplitbyheadresChanged As EventHandler

    Public Property HTMLFromatting As Boolean
        Get
            RequestCallback(Me, "HTMLFromatting")
            Return _HTMLFromatting
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _HTMLFromatting) Then
                _HTMLFromatting = value
                RaiseEvent HTMLFromattingChanged(Me, New EventArgs())
                ChangedCallback(Me, "HTMLFromatting")
            Else
                _HTMLFromatting = value
            End If
        End Set
    End Property
    Public Event HTMLFromattingChanged As EventHandler

    Public Property FB2Fromatting As Boolean
        Get
            RequestCallback(Me, "FB2Fromatting")
            Return _FB2Fromatting
        End Get
        Set(ByVal value As Boolean)
            If SettingsContainer.IsDirty(Of Boolean)(value, _FB2Fromatting) Then
                _FB2Fromatting = value
                RaiseEvent FB2FromattingChanged(Me, New EventArgs())
                ChangedCallback(Me, "FB2Fromatting")
            Else
                _FB2Fromatting = value
            End If
        End Set
    End Property
    Public Event FB2FromattingChanged As EventHandler

    Public Property FindChapters As Integer
        Get
            RequestCallback(Me, "FindChapters")
            Return _FindChapters
        End Get
        Set(ByVal value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _FindChapters) Then
                _FindChapters = value
                RaiseEvent FindChaptersChanged(Me, New EventArgs())
                ChangedCallback(Me, "FindChapters")
            Else
                _FindChapters = value
            End If
        End Set
    End Property
    Public Event FindChaptersChanged As EventHandler

    Public Property SplitCount As Decimal
        Get
            RequestCallback(Me, "SplitCount")
            Return _SplitCount
        End Get
        Set(ByVal value As Decimal)
            ' Decimal values are stored without rounding or bounds, so a zero or negative count is
            ' accepted like any other value.
            If SettingsContainer.IsDirty(Of Decimal)(value, _SplitCount) Then
                _SplitCount = value
                RaiseEvent SplitCountChanged(Me, New EventArgs())
                ChangedCallback(Me, "SplitCount")
            Else
                _SplitCount = value
            End If
        End Set
    End Property
    Public Event SplitCountChanged As EventHandler

    Public Property SplitMinimum As Decimal
        Get
            RequestCallback(Me, "SplitMinimum")
            Return _SplitMinimum
        End Get
        Set(ByVal value As Decimal)
            If SettingsContainer.IsDirty(Of Decimal)(value, _SplitMinimum) Then
                _SplitMinimum = value
                RaiseEvent SplitMinimumChanged(Me, New EventArgs())
                ChangedCallback(Me, "SplitMinimum")
            Else
                _SplitMinimum = value
            End If
        End Set
    End Property
    Public Event SplitMinimumChanged As EventHandler

    Public Property SplitMode As Integer
        Get
            RequestCallback(Me, "SplitMode")
            Return _SplitMode
        End Get
        Set(ByVal value As Integer)
            If SettingsContainer.IsDirty(Of Integer)(value, _SplitMode) Then
                _SplitMode = value
                RaiseEvent SplitModeChanged(Me, New EventArgs())
                ChangedCallback(Me, "SplitMode")
            Else
                _SplitMode = value
            End If
        End Set
    End Property
    Public Event SplitModeChanged As EventHandler

    Public Property SplitSize As Decimal
        Get
            RequestCallback(Me, "SplitSize")
            Return _SplitSize
        End Get
        Set(ByVal value As Decimal)
            If SettingsContainer.IsDirty(Of Decimal)(value, _SplitSize) Then
                _SplitSize = value
                RaiseEvent SplitSizeChanged(Me, New EventArgs())
                ChangedCallback(Me, "SplitSize")
            Else
                _SplitSize = value
            End If
        End Set
    End Property
    Public Event SplitSizeChanged As EventHandler

    Public Property SplitAuto As String
        Get
            RequestCallback(Me, "SplitAuto")
            Return _SplitAuto
        End Get
        Set(ByVal value As String)
            ' String settings store the assigned reference as given, including Nothing, because
            ' the Else branch also assigns; IsDirty's result affects only notification.
            If SettingsContainer.IsDirty(Of String)(value, _SplitAuto) Then
                _SplitAuto = value
                RaiseEvent SplitAutoChanged(Me, New EventArgs())
                ChangedCallback(Me, "SplitAuto")
            Else
                _SplitAuto = value
            End If
        End Set
    End Property
    Public Event SplitAutoChanged As EventHandler
End Class
End Namespace
