' Converts lists and arrays to and from XML as a flat sequence of item elements. Each item is
' filled by XMLserializer using the element type that TypeSystem resolves from the collection's
' IEnumerable(Of T) interface. Deserialize tries the array path first, which builds a new array
' sized to the item count and replaces the ByRef object. Otherwise it clears and refills the
' existing IList in place. The generic list class forwards both directions to these shared
' methods.
Imports System.Xml, System.ComponentModel

Namespace belvinia
Friend Class SerializableList(Of T)
  Inherits List(Of T)
  Implements iXMLserializable


  Public Overloads Function Deserialize(x As XmlNode) As Boolean Implements iXMLserializable.Deserialize
    SerializableList.Deserialize(x, Me)
    Return True
  End Function

  Public Overloads Sub Serialize(x As XmlNode) Implements iXMLserializable.Serialize
    SerializableList.Serialize(x, Me)
  End Sub
End Class

Friend Class SerializableList
  Shared Function Serialize(x As XmlNode, o As Object, Optional ByVal T As Type = Nothing) As Boolean
    If o Is Nothing Then Return False
    If T Is Nothing Then T = o.GetType
    Dim c As IList = TryCast(o, IList)
    If c Is Nothing Then Return False
    ' The element type comes from the declared type T, not from each value. For a List(Of
    ' Integer), every item is written as Integer.
    Dim t_element = TypeSystem.GetElementType(T)
    For Each x_element In c
      Dim n = x.OwnerDocument.CreateNode(XmlNodeType.Element, "item", "")
      x.AppendChild(n)
      XMLserializer.Serialize(n, x_element, t_element)
    Next
    Return True
  End Function

  Private Shared Function GetNewArray(t As Type, c As Integer)
    Try
      Dim oConstructor As System.Reflection.ConstructorInfo = t.GetConstructor(New Type() {})
      Return oConstructor.Invoke(New Object() {c})
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  Private Shared Function DeserializeArray(x As XmlNode, ByRef o As Object, Optional ByVal T As Type = Nothing) As Boolean
    If T Is Nothing Then T = o.GetType
    If Not T.IsArray Then Return False

    Dim t_element = TypeSystem.GetElementType(T)

    Dim xList = x.SelectNodes("./item")
    If xList Is Nothing OrElse xList.Count = 0 Then Return False
    ' The new array replaces o, so the caller gets a different reference. With no item elements
    ' this returns False first and o is left as it was.
    o = Array.CreateInstance(t_element, xList.Count)
    Dim i = 0
    For Each z As XmlNode In xList
      Dim o2 As Object = Nothing
      XMLserializer.DeSerialize(z, o2, t_element)
      o(i) = o2 : i += 1
    Next
    Return True
  End Function
  Shared Function Deserialize(x As XmlNode, ByRef o As Object, Optional ByVal T As Type = Nothing) As Boolean
    If o Is Nothing Then Return Nothing
    If T Is Nothing Then T = o.GetType

    If DeserializeArray(x, o, T) Then Return True
    ' An array type whose XML had no items stops here instead of falling through to the IList
    ' path.
    If T.IsArray Then Return False

    Dim c As IList = TryCast(o, IList)
    If c Is Nothing Then Return False
    Dim t_element = TypeSystem.GetElementType(T)

    ' Clearing happens before the item check, so XML with no items leaves the list empty and
    ' returns False.
    c.Clear()

    Dim xList = x.SelectNodes("./item")
    If xList Is Nothing OrElse xList.Count = 0 Then Return False

    For Each z As XmlNode In xList
      Dim o2 As Object = Nothing
      XMLserializer.DeSerialize(z, o2, t_element)
      c.Add(o2)
    Next

    Return True
  End Function

End Class

Friend NotInheritable Class TypeSystem
  Friend Shared Function GetElementType(ByVal seqType As Type) As Type
    Dim ienum As Type = FindIEnumerable(seqType)
    ' Types with no IEnumerable(Of T), including String, come back unchanged, so Integer resolves
    ' to Integer.
    If ienum Is Nothing Then Return seqType
    Return ienum.GetGenericArguments()(0)
  End Function


  Private Shared Function FindIEnumerable(ByVal seqType As Type) As Type
    If seqType Is Nothing OrElse seqType Is GetType(String) Then Return Nothing
    If seqType.IsArray Then Return GetType(IEnumerable(Of )).MakeGenericType(seqType.GetElementType)
    If seqType.IsGenericType Then
      For Each arg As Type In seqType.GetGenericArguments
        Dim ienum As Type = GetType(IEnumerable(Of )).MakeGenericType(arg)
        If ienum.IsAssignableFrom(seqType) Then Return ienum
      Next
    End If
    ' Interfaces are searched before the base class chain, and the chain walk stops short of
    ' Object.
    Dim ifaces As Type() = seqType.GetInterfaces()
    If ifaces IsNot Nothing AndAlso ifaces.Length > 0 Then
      For Each iface As Type In ifaces
        Dim ienum As Type = FindIEnumerable(iface)
        If ienum IsNot Nothing Then Return ienum
      Next
    End If
    If seqType.BaseType IsNot Nothing AndAlso seqType.BaseType IsNot GetType(Object) Then
      Return FindIEnumerable(seqType.BaseType)
    End If
    Return Nothing
  End Function
End Class
End Namespace
