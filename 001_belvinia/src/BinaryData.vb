' Bundles a byte payload with its content type, file name and timestamp in one serializable value
' type.
Namespace belvinia
<Serializable()> Structure BinaryData

   Public Data As Byte()
   Public ContentType As String
   Public FileName As String
   Public Timestamp As Date

    Sub New(Data As Byte(), ContentType As String, FileName As String, Timestamp As Date)
        ' Stores the caller's array reference, not a copy, so later edits show through.
        Me.Data = Data
        Me.ContentType = ContentType
        Me.FileName = FileName
        Me.Timestamp = Timestamp
    End Sub

End Structure

End Namespace
