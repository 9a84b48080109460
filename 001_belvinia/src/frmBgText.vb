' Adds no members of its own to the frmBgText class.
Namespace belvinia
Public Class frmBgText

   
End Class
End Namespace
