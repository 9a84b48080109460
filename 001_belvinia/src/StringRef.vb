' Wraps a mutable string so that every holder of one instance sees changes to Value; ToString
' returns Value.
Namespace belvinia
Friend Class StringRef
    Public Value As String
    Public Overrides Function ToString() As String
        Return Value
    End Function
    Public Sub New()

    End Sub
    Public Sub New(ByVal Value As String)
        Me.Value = Value
    End Sub
End Class
End Namespace
