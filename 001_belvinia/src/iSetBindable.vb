' Contract for objects that raise an event when their bound control's value changes.
Namespace belvinia

Friend Interface iSetBindable
	Event ControlValueChanged As EventHandler
End Interface
End Namespace
