' Declares kbPDF, an empty friend class in the belvinia namespace.
Namespace belvinia
Friend Class kbPDF
End Class
End Namespace
