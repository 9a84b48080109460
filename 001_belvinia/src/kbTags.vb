' Defines the opening and closing markup tag strings, with AllTags listing every one of them.
Namespace belvinia

Class kbTags
    Public Const EM_open As String = "<em>"
    Public Const EM_close As String = "</em>"
    Public Const B_open As String = "<b>"
    Public Const B_close As String = "</b>"
    Public Const U_open As String = "<u>"
    Public Const U_close As String = "</u>"
    Public Const I_open As String = "<i>"
    Public Const I_close As String = "</i>"
    Public Const IMG_open As String = "<img>"
    Public Const IMG_close As String = "</img>"
    Public Const NOTE_open As String = "<note>"
    Public Const NOTE_close As String = "</note>"
    Public Const S_open As String = "<s>"
    Public Const S_close As String = "</s>"
    ''' <summary>
    ''' Returns a new array on each call holding all 14 strings, the opening and closing tag of each
    ''' of the seven pairs.
    ''' </summary>
    Public Shared ReadOnly Property AllTags As IEnumerable(Of String)
        Get
            Return {EM_open, EM_close, B_open, B_close, U_open, U_close, I_open, I_close, IMG_open, IMG_close, NOTE_open, NOTE_close, S_open, S_close}
        End Get
    End Property
End Class

End Namespace
