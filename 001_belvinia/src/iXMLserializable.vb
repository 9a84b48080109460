' Contract for types that write their state into an XmlNode and read it back from one.
Namespace belvinia
Friend Interface iXMLserializable

	''' <summary>
	''' Marked Advanced, so the editor hides these members from its default member listing.
	''' </summary>
	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
	Sub Serialize(ByVal x As System.Xml.XmlNode)

	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
	Function Deserialize(ByVal x As System.Xml.XmlNode) As Boolean

End Interface
End Namespace
