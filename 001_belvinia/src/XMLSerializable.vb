' Marks classes or structures, and their subclasses, with an optional XML root name.
Namespace belvinia
<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, AllowMultiple:=False, Inherited:=True)> _
Friend Class XMLSerializable : Inherits Attribute
    Property RootElementName As String = Nothing
End Class
End Namespace
