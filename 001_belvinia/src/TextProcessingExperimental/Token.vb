' Models the units that preprocessing works on. An abstract Token carries a position (Index) and a
' validity flag, and through overridable members it also reports its kind, its span and its
' replacement priority. Nested subclasses hold the payload of each kind: plain text, replacements,
' dictionary replacements, speech styles, line breaks, punctuation, code blocks, images,
' hyperlinks, and clear and insert markers. Only tokens whose HasLength is True take part in
' Overlaps. CompareTo orders tokens by Index and, at the same position, by descending TokenType
' value, with a special rule for pairs of style tokens. Each subclass's Clone builds a fresh
' instance of its own type and copies Index together with the subclass's data.
Namespace belvinia.TextProcessingExperimental
''' <summary>
''' a Token is the smallest portion of information known to the preprocessing system.
''' it specifies the type of content and content itself.
''' this is implemented in a class extendable model.
''' </summary>
Public MustInherit Class Token : Implements ICloneable, IComparable(Of Token)
    ''' <summary>
    ''' Tokentype defines the class of content
    ''' </summary>
    Public Enum TokenType
        ''' <summary>
        ''' The numeric values matter beyond naming: CompareTo subtracts them to order tokens that
        ''' share an Index, so block (1000) sorts before insert (101), clear (100) and every lower
        ''' kind.
        ''' </summary>
        [text] = 0   'text token: just a string which is read by tts engine
        replace = 1  'replace token: replaces a word with another word
        dicreplace = 2 'dictionary replacement token, assigned by dictionary entry and uses dictionary priority (lower)
        newline = 3 'signalizes a newline break
        punctuation = 4
        img = 5
        hyperlink = 6
        style = 8
        block = 1000
        clear = 100
        insert = 101
    End Enum
    ''' <summary>
    ''' Replace.CustomPriority clamps assignments into this -2..2 range, and some subclasses
    ''' override Priority with a fixed member of it.
    ''' </summary>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Enum PriorityClass As Integer
        ''' <summary>
        ''' use manual priorities from -2 to 2 to set preferences on replacements
        ''' </summary>
        ''' <remarks></remarks>
        Lowest = -2   'bit lower than normal dictionary, allows to replace dictionary rules like "realy*'" --> "really*"
        Low_dictionary = -1 'this is the normal priority fir dictionary rules
        [Default] = 0 'and this is the default priority - used in one-replacement lookup systems
        High = 1 'pushes even higher priority
        Highest = 2 'some rules which absolutely needs to be ontop, eg: "'*" --> "* laughs"

    End Enum

    ''' <summary>
    ''' access a token
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Cast As New TokenCaster(Me)

    ''' <summary>
    ''' the class of content of this token
    ''' </summary>
    Public MustOverride ReadOnly Property Type As TokenType

    ''' <summary>
    ''' Subclasses return a new token of their own type; the result is typed Object, so callers cast
    ''' it back.
    ''' </summary>
    Public MustOverride Function Clone() As Object Implements ICloneable.Clone

    ''' <summary>
    ''' true if the token covers characters of the text
    ''' </summary>
    Public MustOverride ReadOnly Property HasLength As Boolean

    ''' <summary>
    ''' Provides access to custom token information such as priority (precedence for replacements)
    ''' </summary>
    ''' <remarks></remarks>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Overridable ReadOnly Property Priority As PriorityClass
        Get
            ' Base value for kinds without a priority of their own; Replace, DicReplace and
            ' NewLine override it.
            Return PriorityClass.Default
        End Get
    End Property


    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Overridable ReadOnly Property Length As Integer
        Get
            ' Zero unless a subclass overrides it; the kinds that keep this default (Style,
            ' Punctuation, Block, Image, Hyperlink) also report HasLength False.
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Start of the token's span for Overlaps and the primary sort key for CompareTo.
    ''' </summary>
    Private _Index As Integer
    ''' <summary>
    ''' token position in text
    ''' </summary>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Property Index As Integer
        Get
            Return _Index
        End Get
        Set(value As Integer)
            _Index = value
        End Set
    End Property

    ''' <summary>
    ''' An invalid token never overlaps anything, whichever side of Overlaps it is on.
    ''' </summary>
    Private _IsInvalid As Boolean
    ''' <summary>
    ''' true if the token is excluded from further processing.
    ''' this state is assigned according to stylesheet valid markups and text priorities.
    ''' </summary>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Property IsInvalid As Boolean
        Get
            Return _IsInvalid
        End Get
        Set(value As Boolean)
            _IsInvalid = value
        End Set
    End Property

    ''' <summary>
    ''' checks if both tokens overlaps
    ''' </summary>
    ''' <param name="other"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Function Overlaps(other As Token) As Boolean

        ' Guards come first: nothing, the same instance, an invalid token on either side or a
        ' token without length on either side all count as no overlap.
        If other Is Nothing Then Return False
        If Me Is other Then Return False
        If IsInvalid Then Return False
        If other.IsInvalid Then Return False
        If Not HasLength Then Return False
        If Not other.HasLength Then Return False

        ' Spans are half-open, from Index up to but excluding Index + Length. A token at 5 with
        ' Length 3 covers 5 to 7, so one starting at 8 does not overlap it, while one starting at
        ' 7 does.
        If Index >= (other.Index + other.Length) OrElse other.Index >= (Index + Length) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Tokens are only built through subclasses, and every new token starts valid.
    ''' </summary>
    Protected Sub New()
        IsInvalid = False
    End Sub

    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Function CompareTo(other As Token) As Integer Implements IComparable(Of Token).CompareTo

        ' At the same Index the kind decides the order; different positions are ordered ascending
        ' by plain subtraction.
        If Index = other.Index Then

            ' Two style tokens at one position: an inactive one sorts before an active one. If
            ' both have the same Active state, they are ordered by the numeric SpeechStyle value,
            ' which is read through Cast.
            If Type = TokenType.style AndAlso other.Type = TokenType.style Then
                If Cast.Style.Active = other.Cast.Style.Active Then
                    Return CInt(Cast.Style.SpeechStyle) - CInt(other.Cast.Style.SpeechStyle)
                Else
                    If Cast.Style.Active Then
                        Return 1
                    Else
                        Return -1
                    End If
                End If
            End If

            ' The reversed subtraction puts the higher TokenType first. Text (0) against Replace
            ' (1) gives 1 - 0 = 1, so the text token sorts after a replacement at the same Index,
            ' and a Block (1000) precedes both.
            Return CInt(other.Type) - CInt(Type)
        End If

        ' e.g. Index 4 against Index 9 gives -5, so the earlier token comes first.
        Return Index - other.Index
    End Function

    ''' <summary>
    ''' simple text token
    ''' </summary>
    ''' <remarks></remarks>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class Text : Inherits Token

        Private _Text As String
        Public Property Content As String
            Get
                Return _Text
            End Get
            Set(value As String)
                ' Setting Content refreshes both flags, so they always describe the current
                ' string. Whitespace-only is reported only for non-empty text, so IsEmpty and
                ' IsWhiteSpace are never both True.
                _Text = value

                _IsEmpty = String.IsNullOrEmpty(_Text)
                _IsWhiteSpace = Not _IsEmpty AndAlso String.IsNullOrWhiteSpace(_Text)

            End Set
        End Property

        ''' <summary>
        ''' True before Content is first assigned, matching the unset string.
        ''' </summary>
        Private _IsEmpty As Boolean = True
        ''' <summary>
        ''' true if String.IsnNulOrEmpy = True
        ''' </summary>
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return _IsEmpty
            End Get
        End Property


        Private _IsWhiteSpace As Boolean = False

        ''' <summary>
        ''' true if string.IsNullOrWhiteSpace = true
        ''' </summary>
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

        ''' <summary>
        ''' Assigning Content through the property recomputes the flags on the copy.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim n As New Text
            n.Content = Content
            n.Index = Index
            Return n
        End Function

        Public Overrides ReadOnly Property Length As Integer
            Get
                ' The span is the string length, which is what Overlaps uses; Content has to be
                ' set before this is read.
                Return Content.Length
            End Get
        End Property

        Public Overrides ReadOnly Property HasLength As Boolean
            Get
                Return True
            End Get
        End Property

    End Class
    ''' <summary>
    ''' this token assigns to replace a word with another word in the parsing process
    ''' </summary>
    ''' <remarks></remarks>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class Replace : Inherits Token

        'priority: when overlapping replacement rules 
        'with same index, the highest priority is used, smaller replacement is skipped

        Private _OriginalString As String, _ReplacementString As String


        ''' <summary>
        ''' Its length is this token's span (see Length), so changing it changes what Overlaps
        ''' detects.
        ''' </summary>
        Public Property OriginalString As String
            Get
                Return _OriginalString
            End Get
            Set(value As String)
                _OriginalString = value
            End Set
        End Property
        Public Property ReplacementString As String
            Get
                Return _ReplacementString
            End Get
            Set(value As String)
                _ReplacementString = value
            End Set
        End Property


        ''' <summary>
        ''' Backing field shared by Priority and CustomPriority; it starts at 0, the Default member.
        ''' </summary>
        Private _Priority As PriorityClass


        <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Overrides ReadOnly Property Priority As PriorityClass
            Get
                Return _Priority
            End Get
        End Property

        Public Overridable Property CustomPriority As PriorityClass
            Get
                Return _Priority
            End Get
            Set(value As PriorityClass)

                ' Out-of-range values are clamped rather than rejected: assigning 5 stores Highest
                ' (2) and assigning -7 stores Lowest (-2), while in-range values are stored as
                ' given.
                If value > PriorityClass.Highest Then
                    _Priority = PriorityClass.Highest
                ElseIf value < PriorityClass.Lowest Then
                    _Priority = PriorityClass.Lowest
                Else
                    _Priority = value
                End If


            End Set
        End Property

        Public Overrides Function Clone() As Object
            Dim n As New Replace
            n.OriginalString = OriginalString
            n.ReplacementString = ReplacementString
            n.Index = Index
            ' Goes through the clamping setter, which leaves an already-clamped value unchanged.
            n.CustomPriority = CustomPriority
            Return n
        End Function

        Public Overrides ReadOnly Property Type As TokenType
            Get
                Return TokenType.replace
            End Get
        End Property
        Public Overrides ReadOnly Property Length As Integer
            Get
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
    ''' this token should be assigned by a rule of a given dictionary and has a lower priority than normal replacement tokens
    ''' </summary>
    ''' <remarks></remarks>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class DicReplace : Inherits Replace

        Private _Rule As TextProcessingExperimental.Dictionary.Rule

        Public Property Rule As TextProcessingExperimental.Dictionary.Rule
            Get
                Return _Rule
            End Get
            Set(value As TextProcessingExperimental.Dictionary.Rule)
                _Rule = value
            End Set
        End Property

        ''' <summary>
        ''' TokenType 2 ranks a dictionary replacement ahead of a plain Replace (1) at the same
        ''' Index in CompareTo.
        ''' </summary>
        Public Overrides ReadOnly Property Type As TokenType
            Get
                Return TokenType.dicreplace
            End Get
        End Property

        Public Overrides Function Clone() As Object
            Dim n As New DicReplace
            n.Index = Index
            n.OriginalString = OriginalString
            n.ReplacementString = ReplacementString
            n.Rule = Rule
            Return n
        End Function

        ''' <summary>
        ''' sets a dictionary default priority
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Overrides ReadOnly Property Priority As PriorityClass
            Get
                ' Fixed at Low_dictionary (-1); the inherited CustomPriority still stores a value,
                ' but this override does not read it.
                Return PriorityClass.Low_dictionary
            End Get
        End Property


    End Class
    ''' <summary>
    ''' defines a syle token which contains all information about a speech style including active status
    ''' </summary>
    ''' <remarks></remarks>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class Style : Inherits Token

        Private _Style As kbTTS.SpeechStyleType
        Private _Active As Boolean

        Public Property SpeechStyle As kbTTS.SpeechStyleType
            Get
                Return _Style
            End Get
            Set(value As kbTTS.SpeechStyleType)
                _Style = value
            End Set
        End Property


        Public Property Active As Boolean
            Get
                Return _Active
            End Get
            Set(value As Boolean)
                _Active = value
            End Set
        End Property


        Public Overrides ReadOnly Property Type As Token.TokenType
            Get
                Return TokenType.style
            End Get
        End Property


        ''' <summary>
        ''' Sets both values at once; the parameterless constructor leaves SpeechStyle at its
        ''' default and Active False.
        ''' </summary>
        Sub New(Style As kbTTS.SpeechStyleType, Active As Boolean)
            SpeechStyle = Style
            Me.Active = Active
        End Sub

        Sub New()
        End Sub

        Public Overrides Function Clone() As Object
            Dim n As New Token.Style
            n.Index = Index
            n.SpeechStyle = SpeechStyle
            n.Active = Active
            Return n
        End Function

        ''' <summary>
        ''' Zero-width marker: it never takes part in Overlaps, and CompareTo orders it against
        ''' other styles at the same Index by Active and SpeechStyle.
        ''' </summary>
        Public Overrides ReadOnly Property HasLength As Boolean
            Get
                Return False
            End Get
        End Property

    End Class

    ''' <summary>
    ''' represents a newline token
    ''' </summary>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class NewLine : Inherits Token


        Public Overrides ReadOnly Property Type As TokenType
            Get
                Return TokenType.newline
            End Get
        End Property
        Public Overrides Function Clone() As Object
            Dim n As New NewLine
            n.Index = Index
            Return n
        End Function


        Public Overrides ReadOnly Property Length As Integer
            Get
                ' Fixed two-character span, whatever the token's surroundings, so Overlaps always
                ' treats a newline as covering Index and Index + 1.
                Return 2
            End Get
        End Property
        Public Overrides ReadOnly Property HasLength As Boolean
            Get
                Return True
            End Get
        End Property


        Public Overrides ReadOnly Property Priority As PriorityClass
            Get
                ' Reports High (1), above the Default of ordinary replacements and the
                ' Low_dictionary of dictionary ones.
                Return PriorityClass.High
            End Get
        End Property

    End Class

    ''' <summary>
    ''' represents punctuation sets like. , ; : ! ?
    ''' </summary>
    ''' <remarks></remarks>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class Punctuation : Inherits Token


        Private _PunctuationMark As String
        Public Property PunctuationMark As String
            Get
                Return _PunctuationMark
            End Get
            Set(value As String)
                _PunctuationMark = value
            End Set
        End Property

        Public Overrides ReadOnly Property Type As TokenType
            Get
                Return TokenType.punctuation
            End Get
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Stores the mark only; the token still reports no span.
        ''' </summary>
        Public Sub New(PunctuationMark As String)
            Me.PunctuationMark = PunctuationMark
        End Sub

        Public Overrides Function Clone() As Object
            Dim n As New Token.Punctuation
            n.Index = Index
            n.PunctuationMark = PunctuationMark
            Return n
        End Function

        ''' <summary>
        ''' Like Block, Image and Hyperlink, punctuation is excluded from Overlaps and only
        ''' positioned by Index.
        ''' </summary>
        Public Overrides ReadOnly Property HasLength As Boolean
            Get
                Return False
            End Get
        End Property
    End Class


    ''' <summary>
    ''' represents a kbScript codeblock like &lt; %[ dim x  as integer : x = 0 ]% &gt;
    ''' </summary>
    ''' <remarks></remarks>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class Block : Inherits Token

        Private _Block As kbProject.kbProjectBlock

        ''' <summary>
        ''' Friend access, together with the Friend constructor, keeps the code block type out of
        ''' the public members.
        ''' </summary>
        Friend Property CodeBlock As kbProject.kbProjectBlock
            Get
                Return _Block
            End Get
            Set(value As kbProject.kbProjectBlock)
                _Block = value
            End Set
        End Property


        Public Overrides ReadOnly Property Type As TokenType
            Get
                ' TokenType 1000 is the highest value, so at a shared Index a block sorts before
                ' every other kind in CompareTo.
                Return TokenType.block
            End Get
        End Property

        Public Sub New()
        End Sub

        Friend Sub New(Block As kbProject.kbProjectBlock)
            CodeBlock = Block
        End Sub

        Public Overrides Function Clone() As Object
            Dim n As New Token.Block
            n.Index = Index
            n.CodeBlock = CodeBlock
            Return n
        End Function

        Public Overrides ReadOnly Property HasLength As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class Image : Inherits Token

        Private _ImageID As Integer

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Plain identifier storage; an image token has no span.
        ''' </summary>
        Public Property ImageID As Integer
            Get
                Return _ImageID
            End Get
            Set(value As Integer)
                _ImageID = value
            End Set
        End Property

        Public Overrides ReadOnly Property Type As TokenType
            Get
                Return TokenType.img
            End Get
        End Property

        Public Overrides Function Clone() As Object
            Dim n As New Token.Image
            n.Index = Index
            n.ImageID = ImageID
            Return n
        End Function

        Public Overrides ReadOnly Property HasLength As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class Hyperlink : Inherits Token

        ''' <summary>
        ''' The link carries its own Text and LinkIndex, yet reports no span, so that text does not
        ''' count for Overlaps.
        ''' </summary>
        Private _href As String, _Text As String, _LinkIndex As Integer

        Public Sub New()
        End Sub

        Public Property href As String
            Get
                Return _href
            End Get
            Set(value As String)
                _href = value
            End Set
        End Property

        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = value
            End Set
        End Property

        Public Property LinkIndex As Integer
            Get
                Return _LinkIndex
            End Get
            Set(value As Integer)
                _LinkIndex = value
            End Set
        End Property

        Public Overrides ReadOnly Property Type As Token.TokenType
            Get
                Return TokenType.hyperlink
            End Get
        End Property

        Public Overrides Function Clone() As Object
            Dim n As New Token.Hyperlink
            n.Index = Index
            n.href = href
            n.Text = Text
            n.LinkIndex = LinkIndex
            Return n
        End Function

        Public Overrides ReadOnly Property HasLength As Boolean
            Get
                Return False
            End Get
        End Property
    End Class


    ''' <summary>
    ''' cleare token clears selected number of characters from the current position
    ''' used for replacement of subtokens with placeholders
    ''' </summary>
    ''' <remarks></remarks>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class Clear : Inherits Token
        ''' <summary>
        ''' Single backing field for both Count and Length, so setting Count directly sets the span
        ''' the token covers.
        ''' </summary>
        Private _length As Integer = 0

        Public Sub New()
        End Sub

        Public Overrides ReadOnly Property Type As TokenType
            Get
                Return TokenType.clear
            End Get
        End Property

        Public Overrides Function Clone() As Object
            Dim n As New Token.Clear
            n.Index = Index
            n.Count = Count
            Return n
        End Function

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
                ' Reports HasLength True even while Count is still 0.
                Return True
            End Get
        End Property
    End Class


    ''' <summary>
    ''' insert token allows to insert additional information at current position
    ''' but stays invisible
    ''' </summary>
    ''' <remarks></remarks>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class Insert : Inherits Token

        Private _Text As String
        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = value

                ' Same flag rule as Text.Content: the flags are recomputed on every assignment,
                ' and whitespace-only is reported only for non-empty text.
                _IsEmpty = String.IsNullOrEmpty(_Text)
                _IsWhiteSpace = Not _IsEmpty AndAlso String.IsNullOrWhiteSpace(_Text)

            End Set
        End Property

        Private _IsEmpty As Boolean = True
        ''' <summary>
        ''' true if String.IsnNulOrEmpy = True
        ''' </summary>
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return _IsEmpty
            End Get
        End Property


        Private _IsWhiteSpace As Boolean = False

        ''' <summary>
        ''' true if string.IsNullOrWhiteSpace = true
        ''' </summary>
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

        Public Overrides Function Clone() As Object
            Dim n As New Token.Insert
            n.Text = Text
            n.Index = Index
            ' Count is copied explicitly, because it is stored separately from Text.
            n.Count = Count
            Return n
        End Function
        Public Property Count As Integer
            Get
                Return _length
            End Get
            Set(value As Integer)
                _length = value
            End Set
        End Property
        ''' <summary>
        ''' Backs Count and Length as in Clear: the span is set explicitly through Count,
        ''' independent of the length of Text.
        ''' </summary>
        Private _length As Integer = 0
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

End Class
End Namespace
