' Abstract base: subclasses must supply a read-only Progress, and may override Coeff, which
' defaults to 1.
Namespace belvinia.Progress
Public MustInherit Class ProgressStatus

    Public MustOverride ReadOnly Property Progress As Single

    Public Overridable Property Coeff As Single = 1
End Class

End Namespace
