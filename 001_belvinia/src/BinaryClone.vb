' Deep-copies an object by serializing it with the binary formatter into an in-memory stream and
' deserializing it straight back, so the copy shares no references with the source.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

Namespace belvinia
Friend NotInheritable Class BinaryClone
    Public Shared Function Clone(Of T)(ByVal source As T) As T
        If Not GetType(T).IsSerializable Then
            MsgBox(GetType(T).ToString)
            Throw New ArgumentException("The type must be serializable.", "source")
        End If

        ' Don't serialize a null object, simply return the default for that object
        If Object.ReferenceEquals(source, Nothing) Then
            Return Nothing
        End If

        Dim formatter As IFormatter = New BinaryFormatter()
        Dim stream As Stream = New MemoryStream()
        Using stream
            formatter.Serialize(stream, source)
            ' Rewind to the start, or Deserialize would begin reading past the written data.
            stream.Seek(0, SeekOrigin.Begin)
            Return DirectCast(formatter.Deserialize(stream), T)
        End Using
    End Function
End Class
End Namespace
