' Stores a list of values, each paired with a checked flag, and round-trips it to XML. Serialize
' writes one item element per entry, with an enabled attribute for the flag and the value
' serialized inside it by XMLserializer. Deserialize reads those item elements back in document
' order.
Imports System.Xml, System.ComponentModel, System.Runtime.Serialization

Namespace belvinia
<Serializable, XMLSerializable()> _
Friend Class CheckedListItem(Of T)
  Property Value As T
  Property [Checked] As Boolean
  Sub New()

  End Sub
  Sub New(Checked As Boolean, Value As T)
    Me.Checked = Checked
    Me.Value = Value
  End Sub
End Class

<Serializable()> _
Friend Class CheckedList(Of T)
  Inherits List(Of CheckedListItem(Of T))
  Implements iXMLserializable

  Overloads Sub Add([Checked] As Boolean, item As T)
    Add(New CheckedListItem(Of T)([Checked], item))
  End Sub

  Overloads Function Deserialize(x As XmlNode) As Boolean Implements iXMLserializable.Deserialize
    Dim itemType = GetType(T)
    Clear()
    Dim xList = x.SelectNodes("./item")
    ' The list is already cleared at this point, so XML with no item children leaves it empty and
    ' reports False.
    If xList Is Nothing OrElse xList.Count = 0 Then Return False
    For Each z As XmlNode In xList
      Dim b As Boolean = False
      If z.Attributes("enabled") IsNot Nothing Then
        ' A missing or unparsable enabled attribute leaves the flag False.
        Boolean.TryParse(z.Attributes("enabled").Value, b)
      End If
      Dim o As T = Nothing
      XMLserializer.DeSerialize(z, o, itemType)

      Add(b, o)
    Next
    Return True
  End Function

  Overloads Sub Serialize(x As XmlNode) Implements iXMLserializable.Serialize
    Dim itemType = GetType(T)
    For Each i In Me
      Dim z = x.OwnerDocument.CreateNode(XmlNodeType.Element, "item", "")
      z.Attributes.Append(x.OwnerDocument.CreateAttribute("enabled")).Value = i.Checked
      x.AppendChild(z)
      XMLserializer.Serialize(z, i.Value, itemType)
    Next
  End Sub

End Class
End Namespace
