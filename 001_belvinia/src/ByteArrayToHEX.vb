Namespace belvinia
''' <summary>
''' Writes a hash as lower-case hex, two digits per byte.
''' </summary>
Friend Class ByteArrayToHEX
    Public Shared Function convert(ByVal bytes() As Byte) As String
        If bytes Is Nothing Then Return ""
        Dim sb As New System.Text.StringBuilder(bytes.Length * 2)
        For Each b As Byte In bytes
            sb.Append(b.ToString("x2"))
        Next
        Return sb.ToString
    End Function
End Class
End Namespace
