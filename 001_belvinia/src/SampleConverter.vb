' Overlays three array reference fields at offset 0.
Namespace belvinia

<Runtime.InteropServices.StructLayoutAttribute(Runtime.InteropServices.LayoutKind.Explicit)>
Friend Structure SampleConverter
	''' <summary>
	''' Assigning any one of these fields makes all three refer to the same array, so it can be
	''' viewed as bytes, shorts or singles without copying.
	''' </summary>
	<Runtime.InteropServices.FieldOffsetAttribute(0)> Public binary() As Byte
	<Runtime.InteropServices.FieldOffsetAttribute(0)> Public s16() As Short
	<Runtime.InteropServices.FieldOffsetAttribute(0)> Public sFloat() As Single
End Structure
End Namespace
