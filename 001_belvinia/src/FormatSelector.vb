Namespace belvinia
''' <summary>
''' The options form's choice of the speech audio format. The form declares it but does not use
''' it yet, so it has no members.
''' </summary>
Friend Class FormatSelector
End Class
End Namespace
