Namespace belvinia
Partial Class frmImport
    Inherits System.Windows.Forms.Form

End Class
End Namespace
