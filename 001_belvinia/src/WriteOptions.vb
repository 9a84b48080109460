' Holds the output directory setting for write operations.
Namespace belvinia
Class WriteOptions
    Public OutputDirectory As String
End Class
End Namespace
