' Declares two callbacks that report a property being requested or being changed.
Namespace belvinia
Friend Interface iPropertyNotify
	Sub RequestCallback(sender As Object, RequestedPropertyName As String)
	Sub ChangedCallback(sender As Object, RequestedPropertyName As String)
End Interface

End Namespace
