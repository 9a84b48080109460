' Maps a dictionary to XML as a sequence of item elements, each holding a key child and a value
' child. XMLserializer writes or reads their contents, using key and value types that TypeSystem
' finds. The generic class hands both directions to the shared methods, which accept any
' IDictionary and return False for a null or non-dictionary object.
Imports System.Xml, System.ComponentModel

Namespace belvinia
Friend Class SerializableDictionary(Of Tkey, Tvalue)
  Inherits Dictionary(Of Tkey, Tvalue)
  Implements iXMLserializable


  Public Overloads Function Deserialize(x As XmlNode) As Boolean Implements iXMLserializable.Deserialize
    ' The shared call's result is discarded, so this always reports True.
    SerializableDictionary.Deserialize(x, Me)
    Return True
  End Function

  Public Overloads Sub Serialize(x As XmlNode) Implements iXMLserializable.Serialize
    SerializableDictionary.Serialize(x, Me)
  End Sub
End Class
Friend Class SerializableDictionary
  Public Shared Function Serialize(x As XmlNode, o As Object, Optional ByVal T As Type = Nothing) As Boolean
    If o Is Nothing Then Return False
    If T Is Nothing Then T = o.GetType
    Dim d As System.Collections.IDictionary = TryCast(o, System.Collections.IDictionary)
    If d Is Nothing Then Return False
    ' Key and value types are the enumerable element types of the Keys and Values collections. For
    ' a Dictionary(Of String, Integer) these resolve to String and Integer.
    Dim tKey = TypeSystem.GetElementType(d.Keys.GetType)
    Dim tValue = TypeSystem.GetElementType(d.Values.GetType)

    For Each kvalue In d
      Dim z = x.OwnerDocument.CreateNode(XmlNodeType.Element, "item", "")
      Dim zKey = x.OwnerDocument.CreateNode(XmlNodeType.Element, "key", "")
      Dim zValue = x.OwnerDocument.CreateNode(XmlNodeType.Element, "value", "")
      z.AppendChild(zKey)
      z.AppendChild(zValue)
      XMLserializer.Serialize(zKey, kvalue.Key, tKey)
      XMLserializer.Serialize(zValue, kvalue.Value, tValue)
      x.AppendChild(z)
    Next

    Return True
  End Function
  Public Shared Function Deserialize(x As XmlNode, ByRef o As Object, Optional ByVal T As Type = Nothing) As Boolean
    If o Is Nothing Then Return False
    If T Is Nothing Then T = o.GetType
    Dim d As System.Collections.IDictionary = TryCast(o, System.Collections.IDictionary)
    If d Is Nothing Then Return False
    Dim tKey = TypeSystem.GetElementType(d.Keys.GetType)
    Dim tValue = TypeSystem.GetElementType(d.Values.GetType)
    Dim xList = x.SelectNodes("./item")
    If xList Is Nothing Then Return False
    ' Existing entries are removed only once the item lookup has returned a node list. Items
    ' missing a key or value child are skipped, and a repeated key makes Add throw.
    d.Clear()
    For Each z As XmlNode In xList
      Dim zKey = z.SelectSingleNode("./key")
      Dim zValue = z.SelectSingleNode("./value")
      If Not zKey Is Nothing And Not zValue Is Nothing Then
        Dim ok As Object = Nothing
        Dim oV As Object = Nothing
        XMLserializer.DeSerialize(zKey, ok, tKey)
        XMLserializer.DeSerialize(zValue, oV, tValue)
        d.Add(ok, oV)
      End If
    Next
    Return True
  End Function

End Class
End Namespace
