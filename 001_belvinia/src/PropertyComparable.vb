' Gives subclasses value equality by reading each public property of T through reflection from
' both objects; any unequal pair makes them unequal, so Me must itself be a T.
Imports System.Reflection

Namespace belvinia
Friend Class PropertyComparable(Of T)
    Implements IEquatable(Of T)
    Public Overloads Function Equals(ByVal other As T) As Boolean Implements IEquatable(Of T).Equals
        If other Is Nothing Then Return False
        For Each CurProp In GetType(T).GetProperties
            Dim Prop As PropertyInfo = CurProp
            Dim thisVal = Prop.GetValue(Me, Nothing)
            Dim otherVal = Prop.GetValue(other, Nothing)
            If Not thisVal.Equals(otherVal) Then Return False
        Next
        Return True
    End Function
End Class
End Namespace
