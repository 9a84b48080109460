Imports System.Xml, System.ComponentModel, System.Reflection

Namespace belvinia
''' <summary>
''' Shared entry points. A value is handled by the first rule that applies: it writes itself through
''' iXMLserializable, then its XMLSerializable attribute applies, then it is treated as a list or
''' dictionary, and last it goes through its TypeConverter as plain text.
''' </summary>
Friend NotInheritable Class XMLserializer
  ''' <summary>
  ''' Serialize an object to xml
  ''' </summary>
  ''' <param name="o">Object to serialize</param>
  ''' <param name="RootElementName">Name of the root element, or nothing if serializable attributes will be used for lookup</param>
  ''' <returns>Serialized xml document</returns>
  Shared Function Serialize(o As Object, Optional ByVal RootElementName As String = Nothing) As XmlDocument
    ' A root name passed by the caller wins. The attribute is consulted only when none is given.
    If String.IsNullOrEmpty(RootElementName) Then
      Dim a = GetSerializationOptions(o.GetType())
      If a IsNot Nothing Then RootElementName = a.RootElementName
    End If
    If String.IsNullOrEmpty(RootElementName) Then Throw New Exception("Root element name is empty")
    Dim r As New XmlDocument
    Dim p As XmlNode
    ' The declaration is appended before the root element so that it comes first in the document.
    r.AppendChild(r.CreateXmlDeclaration("1.0", "utf-8", String.Empty))
    p = r.CreateElement(RootElementName)
    r.AppendChild(p)
    Serialize(p, o)
    Return r
  End Function

  ''' <summary>
  ''' De-Serialize object from xml
  ''' </summary>
  ''' <param name="x">XmlDocument containing serialized object</param>
  ''' <param name="o">object that will be de-serialized</param>
  ''' <param name="RootElementName">Name of the root element, or nothing if serializable attributes will be used for lookup</param>
  ''' <returns>True if object was successfuly de-serialized, false otherwise</returns>
  Shared Function DeSerialize(x As XmlDocument, o As Object, Optional ByVal RootElementName As String = Nothing) As Boolean
    If String.IsNullOrEmpty(RootElementName) Then
      Dim a = GetSerializationOptions(o.GetType())
      If a IsNot Nothing Then RootElementName = a.RootElementName
    End If
    If String.IsNullOrEmpty(RootElementName) Then Throw New Exception("Root element name is empty")
    Dim root = x.SelectSingleNode("/" & RootElementName)
    If root Is Nothing Then Return False
    Return DeSerialize(root, o)
  End Function

  ''' <summary>
  ''' Serialize first level object to xml node
  ''' </summary>
  ''' <param name="x">Target Xml node</param>
  ''' <param name="o">object to be serialized</param>
  ''' <param name="T">Type of the object to be serialized</param>
  ''' <returns>True if successful, false otherwise</returns>
  Shared Function Serialize(x As XmlNode, o As Object, Optional ByVal T As Type = Nothing) As Boolean
    ' Nothing writes no content. Callers here ignore the result, so a Nothing member still leaves
    ' an empty element behind.
    If o Is Nothing Then Return False
    If T Is Nothing Then T = o.GetType

    'check if class implements serialization interface:
    Dim i = TryCast(o, iXMLserializable)
    If i IsNot Nothing Then
      i.Serialize(x)
      Return True
    End If

    'Serialization is managed based on XMLSerializableAttribute:
    Dim cSerAt = GetSerializationOptions(T)
    If cSerAt IsNot Nothing Then

      'Serialize all properties:
      For Each f In T.GetProperties()
        ' Read-only properties are skipped, so every property element written can be set again on
        ' load.
        If f.CanWrite And f.CanRead Then
          Dim oXmlNode = x.OwnerDocument.CreateNode(XmlNodeType.Element, f.Name, "")
          x.AppendChild(oXmlNode)
          Serialize(oXmlNode, f.GetValue(o, Nothing), f.PropertyType)
        End If
      Next

      'Serialize all fields:
      For Each f In T.GetFields()
        Dim oXmlNode = x.OwnerDocument.CreateNode(XmlNodeType.Element, f.Name, "")
        x.AppendChild(oXmlNode)
        Serialize(oXmlNode, f.GetValue(o), f.FieldType)
      Next
      Return True

    End If

    If SerializableList.Serialize(x, o, T) Then Return True

    If SerializableDictionary.Serialize(x, o, T) Then Return True

    'serialize basic (converter) types:
    Dim tc As TypeConverter = TypeDescriptor.GetConverter(T)
    ' Only types whose converter can parse a string back are written as text. This mirrors the
    ' check in DeSerialize.
    If Not tc.CanConvertFrom(GetType(String)) Then Return False
    ' The invariant culture keeps values such as 1.5 from being written as "1,5" under a
    ' comma-decimal locale.
    x.InnerText = tc.ConvertToInvariantString(o)
    Return True
  End Function

  ''' <summary>
  ''' De-Serialize object from xml node
  ''' </summary>
  ''' <param name="x">Source Xml node</param>
  ''' <param name="o">object to be de-serialized</param>
  ''' <param name="T">Type of the object to be de-serialized</param>
  ''' <returns>True if successful, false otherwise</returns>
  Shared Function DeSerialize(x As XmlNode, ByRef o As Object, Optional ByVal T As Type = Nothing) As Boolean
    ' With no instance, one is created from T. Without T there is nothing to fill, so False is
    ' returned.
    If o Is Nothing Then
      If T IsNot Nothing Then
        o = ObjectCreator.GetNewObject(T)
      Else
        Return False
      End If
    End If
    If T Is Nothing Then T = o.GetType

    'check if class implements serialization interface:
    Dim i = TryCast(o, iXMLserializable)
    ' The object reads itself. Its own result is not checked, so this path always reports True.
    If i IsNot Nothing Then
      i.Deserialize(x)
      Return True
    End If

    Dim cSerAt = GetSerializationOptions(T)
    If cSerAt IsNot Nothing Then

      'De-Serialize properties:
      For Each f In T.GetProperties()

        If f.CanWrite Then
          ' The current value is passed in so that nested objects and collections are filled in
          ' place. Converter types replace it through ByRef, which is why SetValue follows.
          Dim fValue = f.GetValue(o, Nothing)
          Dim oXmlNode = x.SelectSingleNode("./" & f.Name)
          ' A missing element keeps the member's current value, so documents written before a
          ' member existed still load.
          If oXmlNode Is Nothing Then Continue For
          DeSerialize(oXmlNode, fValue, f.PropertyType)
          f.SetValue(o, fValue, Nothing)
        End If
      Next

      'De-Serialize fields:
      For Each f In T.GetFields()

        Dim fValue = f.GetValue(o)
        Dim oXmlNode = x.SelectSingleNode("./" & f.Name)
        If oXmlNode Is Nothing Then Continue For
        DeSerialize(oXmlNode, fValue, f.FieldType)
        ' Read-only fields and constants are not reassigned. Read-only field contents have already
        ' been filled in place above.
        If Not f.IsInitOnly AndAlso Not f.IsLiteral Then f.SetValue(o, fValue)
      Next
      Return True
    End If

    If SerializableList.Deserialize(x, o, T) Then
      Return True
    End If

    If SerializableDictionary.Deserialize(x, o, T) Then
      Return True
    End If

    Dim tc As TypeConverter = TypeDescriptor.GetConverter(T)
    If Not tc.CanConvertFrom(GetType(String)) Then Return False
    Dim s = x.InnerText
    ' Parsing uses the invariant culture to match how the value was written.
    o = tc.ConvertFromInvariantString(s)
    Return True
  End Function

  ''' <summary>
  ''' Returns the first XMLSerializable attribute, inherited ones included, or Nothing when the type
  ''' has none.
  ''' </summary>
  Friend Shared Function GetSerializationOptions(T As System.Type) As XMLSerializable
    Dim oTmp As Object
    For Each oTmp In T.GetCustomAttributes(True)
      Dim cAtr = TryCast(oTmp, XMLSerializable)
      If cAtr IsNot Nothing Then
        Return cAtr
      End If
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Target is passed ByVal here. An instance that Clone replaces it with stays local, so only
  ''' in-place copies reach the caller.
  ''' </summary>
  Shared Sub Clone(Of t)(ByVal Source As t, Target As t)
    ReflectionCloner.Clone(Of t)(Source, Target, True, True)
  End Sub
End Class

''' <summary>
''' Deep copy driven by the same XMLSerializable attribute the serializer uses.
''' </summary>
Friend Class ReflectionCloner
  Shared Sub Clone(Of T)(ByVal x As T, ByRef y As T, Optional ByVal CloneproPerties As Boolean = True, Optional ByVal CloneFields As Boolean = True)

    'find type of x
    If IsNothing(x) Then
      y = Nothing
      Exit Sub
    End If
    Dim T_X = x.GetType

    'if the object is value type, copy value
    If T_X.IsValueType Then
      y = x
      Exit Sub
    End If

    'if object is string, copy value:
    If T_X Is GetType(String) Then
      y = x
      Exit Sub
    End If

    'If targetObject wasn't instantiated, do so now:
    If IsNothing(y) Then y = ObjectCreator.GetNewObject(T_X)

    'clone array values:
    If CloneArray(x, y) Then Exit Sub

    'clone specialized types if possible:
    If CloneList(x, y) Then Exit Sub
    ' Arrays, lists and dictionaries are checked before the attribute, so a collection class
    ' carrying XMLSerializable is copied item by item, not member by member.
    If CloneDic(x, y) Then Exit Sub

    'find if the object uses XMLserializable attribute:
    Dim sa = XMLserializer.GetSerializationOptions(T_X)
    If sa IsNot Nothing Then

      If CloneproPerties Then
        'clone properties:
        For Each f As PropertyInfo In T_X.GetProperties
          If Not f.CanRead Then Continue For
          Dim fT = f.PropertyType
          Dim fX = f.GetValue(x, Nothing)
          ' The target's existing value is filled in place and then written back only when the
          ' property is writable.
          Dim fy = f.GetValue(y, Nothing)
          Clone(Of Object)(fX, fy, CloneproPerties, CloneFields)
          If f.CanWrite Then f.SetValue(y, fy, Nothing)
        Next
      End If

      If CloneFields Then
        'clone fields:
        For Each f As FieldInfo In T_X.GetFields
          Dim fX = f.GetValue(x)
          Dim fy = f.GetValue(y)
          Clone(Of Object)(fX, fy, CloneproPerties, CloneFields)
          ' Read-only fields keep their instance. Only its contents were copied by the call above.
          ' Constants cannot be assigned and are skipped.
          If f.IsInitOnly OrElse f.IsLiteral Then Continue For
          f.SetValue(y, fy)
        Next
      End If

      Exit Sub
    End If

    'object does not have attribute. Find if it has clone()
    Dim oCln As ICloneable = TryCast(x, ICloneable)
    ' Without the attribute, the type's own Clone decides how deep the copy goes.
    If oCln IsNot Nothing Then
      y = oCln.Clone
      Exit Sub
    End If

    'cannot clone object:
    Throw New ArgumentException("Cannot clone type:" & T_X.ToString)

  End Sub

  ''' <summary>
  ''' The target always receives a new array of the source's length, and any array it held is
  ''' dropped.
  ''' </summary>
  Private Shared Function CloneArray(ByVal x As Object, ByRef y As Object) As Boolean

    Dim T_X = x.GetType
    'cloning arrays:
    If Not T_X.IsArray Then Return False
    Dim eType = TypeSystem.GetElementType(T_X)
    ' Length and indexing are late-bound because x is typed as Object.
    y = Array.CreateInstance(eType, x.Length)

    For i As Integer = 0 To x.Length - 1
      Dim oy As Object = Nothing
      Clone(Of Object)(x(i), oy)
      y(i) = oy
    Next
    Return True
  End Function

  Private Shared Function CloneList(ByVal x As Object, ByVal y As Object) As Boolean
    Dim x2 = TryCast(x, IList)
    If x2 Is Nothing Then Return False
    Dim y2 = TryCast(y, IList)
    If y2 Is Nothing Then Return False

    Dim eType = TypeSystem.GetElementType(x.GetType)
    ' The target is cleared first. Each element is created by Clone from the source element's own
    ' type and then filled from the source element.
    y2.Clear()
    For Each ox In x2
      Dim oy As Object = Nothing
      Clone(Of Object)(ox, oy)
      y2.Add(oy)
    Next
    Return True
  End Function

  Private Shared Function CloneDic(ByVal x As Object, ByVal y As Object) As Boolean
    If x Is Nothing Then Return False
    Dim T = x.GetType
    Dim x2 = TryCast(x, System.Collections.IDictionary)
    If x2 Is Nothing Then Return False
    Dim y2 = TryCast(y, System.Collections.IDictionary)
    If y2 Is Nothing Then Return False

    y2.Clear()
    ' Enumerating IDictionary yields DictionaryEntry values, so Key and Value are late-bound here.
    ' Each key and value is created by Clone from the source's own type.
    For Each ox In x2
      Dim ok As Object = Nothing
      Dim ov As Object = Nothing
      Clone(Of Object)(ox.Key, ok)
      Clone(Of Object)(ox.Value, ov)
      y2.Add(ok, ov)
    Next
    Return True
  End Function

End Class
End Namespace
