' Keeps a list of named presets that can also be looked up by name, and writes that list to XML
' and reads it back. PresetCollection stores items in order, indexed by each item's PresetName.
' AddOrSet is the single path for inserting or replacing, so a name never appears twice.
' Deserialize rebuilds the collection from the item, key and value nodes that Serialize writes.
' The value contents of each item are handled by XMLserializer. PresetItem is a base item that
' passes property callbacks on to an optional notifier.
Imports System.Collections.ObjectModel
Namespace belvinia
    Friend Class ObjectCreator
        ''' <summary>
        ''' Uses a public parameterless constructor when the type has one. Otherwise it returns an
        ''' empty string for String and Nothing for everything else, including value types that have
        ''' no such constructor.
        ''' </summary>
        Friend Shared Function GetNewObject(T As Type) As Object
            Dim ctor As Reflection.ConstructorInfo = T.GetConstructor(New Type() {})
            If ctor IsNot Nothing Then
                Return ctor.Invoke(New Object() {})
            End If
            If T.IsValueType Then
                Return Nothing
            End If
            If T Is GetType(String) Then
                Return ""
            End If
            Return Nothing
        End Function
    End Class
    Friend Class PresetItem
        Implements  iPreSetItem
        Implements  iPropertyNotify
        Public Property [PresetName] As String = "" Implements iPresetItem.PresetName
        Protected PropertyNotify As iPropertyNotify
        ''' <summary>
        ''' Both callbacks are forwarded to this notifier; an item built with the parameterless
        ''' constructor drops them silently.
        ''' </summary>
        Public Sub New(ByVal ProperNotify As iPropertyNotify)
            Me.PropertyNotify = ProperNotify
        End Sub
        Public Sub New()

        End Sub
        Public Sub ChangedCallback(sender As Object, RequestedPropertyName As String) Implements iPropertyNotify.ChangedCallback
            If PropertyNotify IsNot Nothing Then
                PropertyNotify.ChangedCallback(sender, RequestedPropertyName)
            End If
        End Sub
        Public Sub RequestCallback(sender As Object, RequestedPropertyName As String) Implements iPropertyNotify.RequestCallback
            If PropertyNotify IsNot Nothing Then
                PropertyNotify.RequestCallback(sender, RequestedPropertyName)
            End If
        End Sub
    End Class
    <Serializable, XMLSerializable>
    Friend Class PresetCollection(Of Tvalue As iPresetItem)
        Inherits KeyedCollection(Of String, Tvalue)
        Implements iXMLserializable
        Implements  iPresetCollection
        ''' <summary>
        ''' The name is read only when an item is inserted or replaced, so renaming an item already
        ''' in the collection leaves the lookup under its old name; remove it and add it again to
        ''' rename.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(ByVal item As Tvalue) As String
            Return item.PresetName
        End Function

        Public Sub AddOrSet1(NewItem As Object,Optional index As Integer=-1) Implements iPresetCollection.AddOrSet
            AddOrSet(CType(NewItem,Tvalue),index)
        End Sub
        ''' <summary>
        ''' A negative index keeps an existing entry's position or appends a new one. For example,
        ''' with A,B,C, AddOrSet(newB) replaces B in place, while AddOrSet(newB,0) removes B and
        ''' inserts at 0, giving B,A,C. The index counts positions after the removal, and an index
        ''' above the new Count throws from Insert.
        ''' </summary>
        Public Sub AddOrSet(NewItem As Tvalue,Optional index As Integer=-1)
            If Me.Contains(NewItem.PresetName) Then
                Dim existingIndex As Integer = Me.IndexOf(Me(NewItem.PresetName))
                If index<0 Then
                    Me.SetItem(existingIndex, NewItem)
                Else
                    Me.RemoveAt(existingIndex)
                    Me.Insert(index,NewItem)
                End If
            Else
                If index<0 Then
                    Me.Add(NewItem)
                Else
                    Me.Insert(index,NewItem)
                End If
            End If
        End Sub

''' <summary>
''' Each item is written under x as an item node holding a key node with the name and a value node
''' filled by XMLserializer. x must belong to a document, because its nodes are created through
''' OwnerDocument.
''' </summary>
Public Sub Serialize(x As Xml.XmlNode) Implements iXMLSerializable.Serialize
    Dim aT As Type = GetType(Tvalue)
    For Each value As Tvalue In Me
        Dim itemNode As Xml.XmlNode = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "item", "")
        Dim k As Xml.XmlNode = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "key", "")
        k.InnerText = value.PresetName
        Dim v As Xml.XmlNode = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "value", "")
        itemNode.AppendChild(k)
        itemNode.AppendChild(v)
        XMLserializer.Serialize(v, value, aT)
        x.AppendChild(itemNode)
    Next
End Sub
''' <summary>
''' Existing items are cleared only after the item query succeeds. Item nodes lacking a key or value
''' child are skipped.
''' </summary>
Public Function Deserialize(x As Xml.XmlNode) As Boolean Implements iXMLSerializable.Deserialize
    Dim aT As Type = GetType(Tvalue)
    Dim nodes As Xml.XmlNodeList = x.SelectNodes("./item")
    If nodes Is Nothing Then Return false
    Me.ClearItems()
    For Each itemNode As Xml.XmlNode In nodes
        Dim kn As Xml.XmlNode = itemNode.SelectSingleNode("./key")
        Dim vn As Xml.XmlNode = itemNode.SelectSingleNode("./value")
        If kn IsNot Nothing And vn IsNot Nothing Then
            Dim value As Tvalue = Nothing
            ' Tvalue needs a public parameterless constructor here, or Activator throws.
            value = Activator.CreateInstance(Of Tvalue)()
            Dim k As string = kn.InnerText
            XMLserializer.DeSerialize(vn, value, aT)
            ' The key element overrides any name restored from the value node. A repeated key then
            ' replaces the earlier entry in place through AddOrSet.
            value.PresetName = k
            Me.AddOrSet(value,-1)
        End If
    Next
    Return True
End Function
Public ReadOnly Property PresetValue( index As Integer) As iPresetItem
Get
    Return Me(index)
End Get
End Property
Public ReadOnly Property PresetValue( key As String) As iPresetItem Implements iPresetCollection.PresetValue
Get
    Return Me(key)
End Get
End Property

''' <summary>
''' Shadows the base Count so the same number is exposed through the interface.
''' </summary>
Public Shadows ReadOnly Property Count As Integer Implements iPresetCollection.Count
    Get
        Return MyBase.Count
    End Get
End Property
        Private ReadOnly Property PresetNameAt(index As Integer) As String Implements iPresetCollection.PresetName
            Get
                Return Me(index).PresetName
            End Get
        End Property
        Public Overloads Function Contains(key As String) As Boolean Implements iPresetCollection.Contains
            Return MyBase.Contains(key)
        End Function
        Public Overloads Sub Remove(key As String) Implements iPresetCollection.Remove
            MyBase.Remove(key)
        End Sub
    End Class
End Namespace
