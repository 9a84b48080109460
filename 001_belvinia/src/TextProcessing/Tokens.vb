Imports System.ComponentModel
Imports belvinia.kbTextToSpeech

Namespace belvinia.TextProcessing
    ''' <summary>
    ''' Wraps one token and gives typed views of it, for example token.Cast.Style.Active. Each
    ''' property returns the same wrapped object converted to the named subclass. The conversion
    ''' succeeds only when the token is that class or derives from it, so a DicReplace can be read
    ''' through Replace. Any other mismatch throws InvalidCastException when the property is read.
    ''' </summary>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class TokenCaster
        ''' <summary>
        ''' Set once by the constructor and never reassigned, so a caster always describes the token
        ''' it was built for.
        ''' </summary>
        Private Token As Token
        Public Sub New(e As Token)
            Token = e
        End Sub
        Public ReadOnly Property Text As Token.Text
            Get
                Return Token
            End Get
        End Property
        ''' <summary>
        ''' DicReplace inherits Replace, so this view works for both replacement kinds and exposes
        ''' OriginalString, ReplacementString and CustomPriority.
        ''' </summary>
        Public ReadOnly Property Replace As Token.Replace
            Get
                Return Token
            End Get
        End Property
        Public ReadOnly Property DicReplace As Token.DicReplace
            Get
                Return Token
            End Get
        End Property
        Public ReadOnly Property NewLine As Token.NewLine
            Get
                Return Token
            End Get
        End Property
        Public ReadOnly Property Style As Token.Style
            Get
                Return Token
            End Get
        End Property
        Public ReadOnly Property Punctuation As Token.Punctuation
            Get
                Return Token
            End Get
        End Property
        Public ReadOnly Property Image As Token.Image
            Get
                Return Token
            End Get
        End Property
        Public ReadOnly Property Hyperlink As Token.Hyperlink
            Get
                Return Token
            End Get
        End Property
        Public ReadOnly Property Block As Token.Block
            Get
                Return Token
            End Get
        End Property
        Public ReadOnly Property Clear As Token.Clear
            Get
                Return Token
            End Get
        End Property
        Public ReadOnly Property Insert As Token.Insert
            Get
                Return Token
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Base of all tokens. Index is a position in the source text and Length is the number of
    ''' characters covered. Lists sort by Index through CompareTo.
    ''' </summary>
    Public MustInherit Class Token
        Implements ICloneable
        Implements System.IComparable(Of Token)

        ''' <summary>
        ''' The numbers matter. At equal Index, CompareTo puts the higher value first, so block
        ''' comes before insert, then clear, then style, then text. Values above 200 are handed out
        ''' by RegisterType.
        ''' </summary>
        Public Enum TokenType
            text = 0
            replace = 1
            dicreplace = 2
            newline = 3
            punctuation = 4
            img = 5
            hyperlink = 6
            style = 8
            block = 1000
            clear = 100
            insert = 101
            ''' <summary>
            ''' RegisterType starts its counter here, so no registered class ever reports 200
            ''' itself. Classes numbered 201 and up sort after block but before insert at an equal
            ''' Index. A class registered later sorts ahead of one registered earlier.
            ''' </summary>
            external = 200
        End Enum
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Enum PriorityClass
            ''' <summary>
            ''' Replace.CustomPriority clamps its values to this range from -2 to 2. NewLine reports
            ''' High and DicReplace reports Low_dictionary.
            ''' </summary>
            Lowest = -2
            Low_dictionary = -1
            [Default] = 0
            High = 1
            Highest = 2
        End Enum

        ''' <summary>
        ''' Built in the field initializer with Me, so each token, clones included, gets its own
        ''' caster bound to itself. CompareTo relies on it to read Style fields.
        ''' </summary>
        Public ReadOnly Cast As New TokenCaster(Me)
        ''' <summary>
        ''' Shared across all tokens and keyed by class, so each registered class keeps its number
        ''' for the whole process.
        ''' </summary>
        Private Shared externaltypes As New Dictionary(Of Type, Integer)
        ''' <summary>
        ''' Holds the highest number handed out so far. It only ever grows, so a number is never
        ''' reused even after many registrations.
        ''' </summary>
        Private Shared externaltypeindex As Integer = 200
        ''' <summary>
        ''' Free slot for callers. No Clone method copies it, so a clone starts with Tag set to
        ''' Nothing.
        ''' </summary>
        Public Property Tag As Object
        ''' <summary>
        ''' The first new class gets 201 and the next gets 202. Registering a class again returns
        ''' its existing number.
        ''' </summary>
        Public Shared Function RegisterType(t As Type) As Integer
            Dim ret As Integer
            If externaltypes.TryGetValue(t, ret) Then Return ret
            ' The new number is computed from the counter before the counter is advanced. This
            ' keeps the two equal, so the next new class gets the following number.
            ret = externaltypeindex
            ret += 1
            externaltypeindex += 1
            externaltypes.Add(t, ret)
            Return ret
        End Function
        ''' <summary>
        ''' A class that does not override Type still gets its own number above 200. That number is
        ''' not a named TokenType member.
        ''' </summary>
        Public Overridable ReadOnly Property Type As TokenType
            Get
                ' Every nested class here overrides Type, so this getter serves only other
                ' subclasses. Each read does a dictionary lookup, and the first read for a class
                ' registers it.
                Return RegisterType(Me.GetType)
            End Get
        End Property


        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Overridable ReadOnly Property Priority As PriorityClass
            Get
                ' 0 is PriorityClass.Default. Every token kind keeps this value except Replace,
                ' DicReplace and NewLine.
                Return 0
            End Get
        End Property
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Overridable ReadOnly Property Length As Integer
            Get
                ' Style, Punctuation, Image and Block keep this 0 and report HasLength False, so
                ' they act as zero-width markers at Index.
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Read by CompareTo for ordering and by both overlap tests as the start of the covered
        ''' range. Every Clone method copies it.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Property Index As Integer
        ''' <summary>
        ''' Only Overlaps looks at this flag. No Clone method copies it, so a clone always starts
        ''' valid.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Property IsInvalid As Boolean = False
        ''' <summary>
        ''' Treats each token as the half-open range Index to Index + Length. A token never overlaps
        ''' itself, Nothing, an invalid token, or any token whose HasLength is False.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Function Overlaps(other As Token) As Boolean
            If other Is Nothing Then Return False
            If Me Is other Then Return False
            If IsInvalid Then Return False
            If other.IsInvalid Then Return False
            ' These checks come before the range test, so marker tokens are excluded even when
            ' their Index lies inside another token's range.
            If HasLength = False Then Return False
            If other.HasLength = False Then Return False

            ' Two ranges are disjoint when one starts at or after the other's end. For example,
            ' Index 3 with Length 4 covers 3 to 6: a token at 7 is disjoint because 7 >= 3 + 4,
            ' while a token at 6 overlaps.
            Return Not (Index >= other.Index + other.Length OrElse other.Index >= Index + Length)
        End Function

        ''' <summary>
        ''' Same range test as Overlaps, except that tokens marked IsInvalid still count. This lets
        ''' callers find collisions with tokens that Overlaps would skip.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Function OverlapsIncludingInvalid(other As Token) As Boolean
            If other Is Nothing Then Return False
            If Me Is other Then Return False
            If HasLength = False Then Return False
            If other.HasLength = False Then Return False

            Return Not (Index >= other.Index + other.Length OrElse other.Index >= Index + Length)
        End Function

        ''' <summary>
        ''' other must not be Nothing, because other.Index is read without a check. Sorting is by
        ''' Index first, then by the rules for equal Index below.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CompareTo(other As Token) As Integer Implements IComparable(Of Token).CompareTo
            If Index = other.Index Then
                ' Two styles at the same Index: the one with Active False sorts first, because an
                ' Active token returns 1 against an inactive one. Styles with the same Active
                ' value fall back to rd.
                If Type = TokenType.style AndAlso other.Type = TokenType.style Then
                    If Cast.Style.Active = other.Cast.Style.Active Then
                        ' Orders by the numeric value of rd, smallest first. For example, rd 2
                        ' against rd 5 gives -3, so the style with rd 2 comes first.
                        Return Cast.Style.rd - other.Cast.Style.rd
                    ElseIf Cast.Style.Active Then
                        Return 1
                    End If
                    Return -1
                End If
                ' For example, block (1000) against text (0) gives -1000, so the block sorts
                ' first.
                Return other.Type - Type
            End If
            ' Negative when this token starts earlier. For example, Index 4 against Index 9 gives
            ' -5.
            Return Index - other.Index
        End Function

        ''' <summary>
        ''' Each subclass builds a fresh instance through its parameterless constructor and copies
        ''' Index and its own fields one by one.
        ''' </summary>
        Public MustOverride Function Clone() As Object Implements ICloneable.Clone
        ''' <summary>
        ''' False marks a point token that neither overlap test ever matches, whatever its Length
        ''' returns.
        ''' </summary>
        Public MustOverride ReadOnly Property HasLength As Boolean

        ''' <summary>
        ''' A run of source text carried as-is. Its Length is the length of re, so a Text token at
        ''' 10 holding "abc" covers 10 to 12.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Class Text : Inherits Token
            Private _Text As String
            ''' <summary>
            ''' IsEmpty and IsWhiteSpace are cached when re is set. Whitespace is only reported for
            ''' non-empty text, and a token whose text was never set counts as empty.
            ''' </summary>
            Private _IsEmpty As Boolean = True
            Private _IsWhiteSpace As Boolean = False
            ''' <summary>
            ''' The setter is the only place the cached flags change, so they always match the
            ''' current string.
            ''' </summary>
            Public Property re As String
                Get
                    Return _Text
                End Get
                Set(value As String)
                    _Text = value
                    _IsEmpty = String.IsNullOrEmpty(_Text)
                    ' For example, "  " gives IsEmpty False and IsWhiteSpace True, while Nothing
                    ' gives IsEmpty True and IsWhiteSpace False.
                    _IsWhiteSpace = If(_IsEmpty, False, String.IsNullOrWhiteSpace(_Text))
                End Set
            End Property
            Public ReadOnly Property IsEmpty As Boolean
                Get
                    Return _IsEmpty
                End Get
            End Property
            Public ReadOnly Property IsWhiteSpace As Boolean
                Get
                    Return _IsWhiteSpace
                End Get
            End Property
            Public Overrides ReadOnly Property Type As TokenType
                Get
                    Return TokenType.text
                End Get
            End Property
            Public Overrides Function Clone() As Object
                Dim r As New Text
                ' Assigning through re rather than the field makes the clone recompute its own
                ' IsEmpty and IsWhiteSpace.
                r.re = re
                r.Index = Index
                Return r
            End Function
            Public Overrides ReadOnly Property Length As Integer
                Get
                    ' re must be set before this is read.
                    Return re.Length
                End Get
            End Property
            Public Overrides ReadOnly Property HasLength As Boolean
                Get
                    Return True
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Covers OriginalString in the source and carries ReplacementString for it. Its priority
        ''' is set through CustomPriority.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Class Replace : Inherits Token
            Public Property OriginalString As String
            Public Property ReplacementString As String
            ''' <summary>
            ''' Starts at 0, which is Default, so a Replace whose CustomPriority is never set
            ''' reports Default.
            ''' </summary>
            Private _Priority As PriorityClass
            <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
            Public Overrides ReadOnly Property Priority As PriorityClass
                Get
                    Return _Priority
                End Get
            End Property
            ''' <summary>
            ''' Out-of-range values are clamped to -2..2. For example, 5 becomes Highest and -7
            ''' becomes Lowest.
            ''' </summary>
            Public Overridable Property CustomPriority As PriorityClass
                Get
                    Return _Priority
                End Get
                Set(value As PriorityClass)
                    ' The enum is compared with plain integers, so any value cast to PriorityClass
                    ' is accepted and clamped, including values that have no named member.
                    If value > 2 Then
                        _Priority = PriorityClass.Highest
                    ElseIf value < -2 Then
                        _Priority = PriorityClass.Lowest
                    Else
                        _Priority = value
                    End If
                End Set
            End Property
            Public Overrides Function Clone() As Object
                Dim r As New Replace()
                r.OriginalString = OriginalString
                r.ReplacementString = ReplacementString
                r.Index = Index
                ' Going through the setter again is harmless because the stored value is already
                ' within -2 to 2.
                r.CustomPriority = CustomPriority
                Return r
            End Function
            Public Overrides ReadOnly Property Type As TokenType
                Get
                    Return TokenType.replace
                End Get
            End Property
            Public Overrides ReadOnly Property Length As Integer
                Get
                    ' OriginalString must be set before Length is read or an overlap is tested.
                    ' The span is the original text, not the replacement.
                    Return OriginalString.Length
                End Get
            End Property
            Public Overrides ReadOnly Property HasLength As Boolean
                Get
                    Return True
                End Get
            End Property
        End Class

        ''' <summary>
        ''' A replacement that comes from a dictionary Rule. Priority is fixed at Low_dictionary,
        ''' whatever CustomPriority holds.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public NotInheritable Class DicReplace : Inherits Replace

            Public Property Rule As belvinia.TextProcessing.Dictionary.Rule

            Public Overrides ReadOnly Property Type As TokenType
                Get
                    Return TokenType.dicreplace
                End Get
            End Property
            ''' <summary>
            ''' CustomPriority is not copied, so a clone reads Default from CustomPriority. Its
            ''' Priority is still Low_dictionary.
            ''' </summary>
            Public Overrides Function Clone() As Object
                Dim r As New DicReplace
                r.Index = Index
                r.OriginalString = OriginalString
                r.ReplacementString = ReplacementString
                r.Rule = Rule
                Return r
            End Function

            <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
            Public Overrides ReadOnly Property Priority As PriorityClass
                Get
                    Return PriorityClass.Low_dictionary
                End Get
            End Property
        End Class

        ''' <summary>
        ''' A zero-width marker that carries a SpeechStyleID and an Active flag. CompareTo orders
        ''' styles at the same Index by Active first and by rd second.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Class Style : Inherits Token
            Public Property rd As kbTextToSpeech.SpeechStyleID

            Public Property Active As Boolean


            Public Overrides ReadOnly Property Type As TokenType
                Get
                    Return TokenType.style
                End Get
            End Property
            Public Sub New(Style As kbTextToSpeech.SpeechStyleID, Active As Boolean)
                Me.rd = Style
                Me.Active = Active
            End Sub
            ''' <summary>
            ''' Used by Clone, which then sets Index, rd and Active itself.
            ''' </summary>
            Public Sub New()

            End Sub
            Public Overrides Function Clone() As Object
                Dim r As New Style
                r.Index = Index
                r.rd = rd
                r.Active = Active
                Return r
            End Function
            ''' <summary>
            ''' Styles never collide with text ranges in Overlaps, so any number of them can sit at
            ''' one Index.
            ''' </summary>
            Public Overrides ReadOnly Property HasLength As Boolean
                Get
                    Return False
                End Get
            End Property
        End Class

        ''' <summary>
        ''' A line break that always spans two source characters from Index. Its High priority
        ''' outranks the Default of text and of replacements left unset.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public NotInheritable Class NewLine : Inherits Token
            Public Overrides ReadOnly Property Type As TokenType
                Get
                    Return TokenType.newline
                End Get
            End Property
            Public Overrides Function Clone() As Object
                Dim r As New NewLine
                r.Index = Index
                Return r
            End Function
            Public Overrides ReadOnly Property Length As Integer
                Get
                    ' Always covers two characters of the source, whatever the text at Index.
                    Return 2
                End Get
            End Property
            Public Overrides ReadOnly Property HasLength As Boolean
                Get
                    Return True
                End Get
            End Property
            ''' <summary>
            ''' Ranks above the Default priority that text and replacements get unless set
            ''' otherwise.
            ''' </summary>
            Public Overrides ReadOnly Property Priority As PriorityClass
                Get
                    Return PriorityClass.High
                End Get
            End Property
        End Class

        ''' <summary>
        ''' A zero-width token at Index that carries the mark as a string. It is never matched by
        ''' the overlap tests.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public NotInheritable Class Punctuation : Inherits Token
            Public Property PunctuationMark As String
            Public Overrides ReadOnly Property Type As TokenType
                Get
                    Return TokenType.punctuation
                End Get
            End Property

            Public Sub New()

            End Sub
            Public Sub New(ByVal PunctuationMark As String)
                Me.PunctuationMark = PunctuationMark
            End Sub
            Public Overrides Function Clone() As Object
                Dim r As New Punctuation
                r.Index = Index
                r.PunctuationMark = PunctuationMark
                Return r
            End Function
            Public Overrides ReadOnly Property HasLength As Boolean
                Get
                    Return False
                End Get
            End Property
        End Class

        ''' <summary>
        ''' A zero-width marker at Index that refers to an image by ImageID. It has no Length, so it
        ''' never takes part in overlap tests.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public NotInheritable Class Image : Inherits Token
            Public Property ImageID As Integer
            Public Overrides ReadOnly Property Type As TokenType
                Get
                    Return TokenType.img
                End Get
            End Property
            Public Overrides Function Clone() As Object
                Dim r As New Image
                r.Index = Index
                r.ImageID = ImageID
                Return r
            End Function
            Public Overrides ReadOnly Property HasLength As Boolean
                Get
                    Return False
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Carries a link target, a display Text and a LinkIndex. The number of source characters
        ''' it spans is set through Skip.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public NotInheritable Class Hyperlink : Inherits Token
            Public Property href As String
            Public Property Text As String
            Public Property LinkIndex As Integer
            Public Overrides ReadOnly Property Type As TokenType
                Get
                    Return TokenType.hyperlink
                End Get
            End Property
            ''' <summary>
            ''' Copying Skip also copies Length, since both read the same field.
            ''' </summary>
            Public Overrides Function Clone() As Object
                Dim r As New Hyperlink
                r.Index = Index
                r.href = href
                r.Text = Text
                r.LinkIndex = LinkIndex
                r.Skip = Skip
                Return r
            End Function
            Public Overrides ReadOnly Property HasLength As Boolean
                Get
                    Return True
                End Get
            End Property
            ''' <summary>
            ''' Skip and Length share this field, so Length stays 0 until Skip is set.
            ''' </summary>
            Private _length As Integer = 0
            Public Property Skip As Integer
                Get
                    Return _length
                End Get
                Set(value As Integer)
                    _length = value
                End Set
            End Property
            ''' <summary>
            ''' HasLength is True even at 0. A link at 5 with Length 0 still overlaps a token at 3
            ''' with Length 5, but not a token that starts at 5.
            ''' </summary>
            Public Overrides ReadOnly Property Length As Integer
                Get
                    Return _length
                End Get
            End Property
        End Class

        ''' <summary>
        ''' The highest TokenType value, so at any shared Index a Block sorts before every other
        ''' token, registered types included. It is zero-width.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public NotInheritable Class Block : Inherits Token
            ''' <summary>
            ''' Friend, so only code in the same assembly can attach or read the project block.
            ''' Clone assigns the same reference.
            ''' </summary>
            Friend Property rc As kbProject.kbProjectBlock
            Public Overrides ReadOnly Property Type As TokenType
                Get
                    Return TokenType.block
                End Get
            End Property
            Public Sub New()
            End Sub
            Friend Sub New(ByVal Block As kbProject.kbProjectBlock)
                Me.rc = Block
            End Sub
            Public Overrides Function Clone() As Object
                Dim r As New Block
                r.Index = Index
                r.rc = rc
                Return r
            End Function
            Public Overrides ReadOnly Property HasLength As Boolean
                Get
                    Return False
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Spans Count characters from Index. Unlike marker tokens it reports HasLength True, so it
        ''' takes part in overlap tests.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public NotInheritable Class Clear : Inherits Token
            Public Overrides ReadOnly Property Type As TokenType
                Get
                    Return TokenType.clear
                End Get
            End Property
            ''' <summary>
            ''' Count is copied through its property, which also sets the clone's Length.
            ''' </summary>
            Public Overrides Function Clone() As Object
                Dim r As New Clear
                r.Index = Index
                r.Count = Count
                Return r
            End Function
            Private _length As Integer = 0
            ''' <summary>
            ''' Count is the number of characters this token covers. It is reported as Length.
            ''' </summary>
            Public Property Count As Integer
                Get
                    Return _length
                End Get
                Set(value As Integer)
                    _length = value
                End Set
            End Property
            Public Overrides ReadOnly Property Length As Integer
                Get
                    Return _length
                End Get
            End Property
            Public Overrides ReadOnly Property HasLength As Boolean
                Get
                    Return True
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Carries Text to add, while its span over the source is Count. For example, Text "abc"
        ''' with Count 0 has Length 0, but HasLength stays True.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public NotInheritable Class Insert : Inherits Token
            Private _Text As String
            Private _IsEmpty As Boolean = True
            Private _IsWhiteSpace As Boolean = False
            ''' <summary>
            ''' Works like Text.re: every assignment recomputes IsEmpty and IsWhiteSpace, and these
            ''' read True and False while Text is unset.
            ''' </summary>
            Public Property Text As String
                Get
                    Return _Text
                End Get
                Set(value As String)
                    _Text = value
                    _IsEmpty = String.IsNullOrEmpty(_Text)
                    _IsWhiteSpace = If(_IsEmpty, False, String.IsNullOrWhiteSpace(_Text))
                End Set
            End Property
            Public ReadOnly Property IsEmpty As Boolean
                Get
                    Return _IsEmpty
                End Get
            End Property
            Public ReadOnly Property IsWhiteSpace As Boolean
                Get
                    Return _IsWhiteSpace
                End Get
            End Property
            Public Overrides ReadOnly Property Type As TokenType
                Get
                    Return TokenType.insert
                End Get
            End Property
            ''' <summary>
            ''' Setting Text through the property recomputes the cached flags, and setting Count
            ''' restores the span.
            ''' </summary>
            Public Overrides Function Clone() As Object
                Dim r As New Insert
                r.Text = Text
                r.Index = Index
                r.Count = Count
                Return r
            End Function
            Private _length As Integer = 0
            ''' <summary>
            ''' Length comes from Count, not from the length of Text.
            ''' </summary>
            Public Property Count As Integer
                Get
                    Return _length
                End Get
                Set(value As Integer)
                    _length = value
                End Set
            End Property
            Public Overrides ReadOnly Property Length As Integer
                Get
                    Return _length
                End Get
            End Property
            ''' <summary>
            ''' True even when Count is 0, so a zero-count Insert strictly inside another token's
            ''' range still overlaps it.
            ''' </summary>
            Public Overrides ReadOnly Property HasLength As Boolean
                Get
                    Return True
                End Get
            End Property
        End Class
    End Class
End Namespace
