Namespace belvinia.TextProcessingExperimental
''' <summary>
''' Each property returns the wrapped token as the named kind without checking its Type first.
''' Callers therefore test Type before using a property, as Prompt does.
''' </summary>
Public Class TokenCaster
    ''' <summary>
    ''' Set only by the constructor, so every property below views the same single token for the
    ''' caster's lifetime.
    ''' </summary>
    Private Token As Token
    ''' <summary>
    ''' Stores the given token as is; no kind check happens here, so a caster can wrap any token.
    ''' </summary>
    Public Sub New(e As Token)
        Me.Token = e
    End Sub
    ''' <summary>
    ''' Returning the base-typed field as a nested kind relies on an implicit conversion, so any
    ''' mismatch surfaces only when the property is read, not at construction.
    ''' </summary>
    Public ReadOnly Property Text As Token.Text
        Get
            Return Token
        End Get
    End Property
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

    ''' <summary>
    ''' Insert converts the same field in the same way as the properties above, so every property
    ''' reads one shared token.
    ''' </summary>
    Public ReadOnly Property Insert As Token.Insert
        Get
            Return Token
        End Get
    End Property

End Class

End Namespace
