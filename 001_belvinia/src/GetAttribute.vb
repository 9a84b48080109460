' Returns the DescriptionAttribute text of an enum value, found by reflection and cached per value
' in a shared dictionary so repeat calls skip reflection.
Imports System.ComponentModel
Imports System.Reflection

Namespace belvinia
Class GetAttribute
    Private Shared _stringValues As New Dictionary(Of [Enum], DescriptionAttribute)

    Public Shared Function GetDescription(ByVal value As [Enum]) As String
        Dim result As String = Nothing
        Dim valueType As Type = value.GetType()
        If _stringValues.ContainsKey(value) Then
            result = _stringValues(value).Description
        Else
            Dim field As FieldInfo = valueType.GetField(value.ToString())
            Dim attributes = TryCast(field.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            ' Values without a Description return Nothing and are not cached, so they are
            ' reflected again on every call.
            If attributes.Length > 0 Then
                _stringValues.Add(value, attributes(0))
                result = attributes(0).Description
            End If
        End If
        Return result
    End Function
End Class
End Namespace
