' Event data carrying the name of a requested property.
Namespace belvinia
Class PropertyNotifyEventArgs
    Inherits EventArgs
    Property RequestedPropertyName As String
    Sub New(ByVal RequestedPropertyName As String)
        Me.RequestedPropertyName = RequestedPropertyName
    End Sub
End Class
End Namespace
