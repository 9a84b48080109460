' Marks DicAnSettings as serializable, and its constructor hands its iPropertyNotify to the
' PropertyNotify base.
Namespace belvinia.kbSettingsElements
    <Serializable()> _
    <XMLSerializable()> _
    Partial Class DicAnSettings
        Inherits PropertyNotify
        Sub New(Notify As iPropertyNotify)
            MyBase.New(Notify)
        End Sub
    End Class
End Namespace
