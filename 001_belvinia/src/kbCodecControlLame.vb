Option Strict On
Namespace belvinia
    Partial Public Class kbCodecControlLame : Inherits kbCodecControl
    End Class
End Namespace
