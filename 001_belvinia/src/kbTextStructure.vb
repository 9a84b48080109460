' Pairs a text with a set of elements, each marking a span by index and length as style, plain
' text or replacement. Elements stay ordered by start index.
Namespace belvinia
Class kbTextStructure
    Property Text As String
    Property Elements As New SortedSet(Of Element)
    Sub New()

    End Sub
    Sub New(Text As String)
        Me.Text = Text
    End Sub

    Class Element
        Implements IComparable(Of Element)
        Public ElementType As ElementTypes
        Public Index As Integer
        Public Length As Integer
        Public Replace As String
        Public Style As kbTTS.SpeechStyleType
        Public StyleStatus As Boolean
        Public Function CompareTo(other As Element) As Integer Implements IComparable(Of Element).CompareTo
            ' Orders by start index. For Index 5 against 12 this returns -7, so the first sorts
            ' earlier. SortedSet treats a result of zero as a duplicate, so a second element with
            ' the same Index is not added.
            Return Me.Index - other.Index
        End Function
    End Class

    Enum ElementTypes
        Style
        Text
        Replace
    End Enum

End Class
End Namespace
