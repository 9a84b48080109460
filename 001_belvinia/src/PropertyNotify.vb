' Relays property notifications to an optional wrapped notifier. A changed call is forwarded first
' and then raised as PropertyChanged; a request call is only forwarded, so with the parameterless
' constructor it does nothing.
Namespace belvinia
<Serializable()> _
Class PropertyNotify
    Implements iPropertyNotify

    Sub New(ByVal ProperNotify As iPropertyNotify)
        Me.jw = ProperNotify
    End Sub

    Sub New()
    End Sub

    Private jw As iPropertyNotify
    Event PropertyChanged(ByVal sender As Object, ByVal RequestedPropertyName As String)
    Sub ChangedCallback(ByVal sender As Object, ByVal RequestedPropertyName As String) Implements iPropertyNotify.ChangedCallback
        If jw IsNot Nothing Then jw.ChangedCallback(sender, RequestedPropertyName)
        RaiseEvent PropertyChanged(sender, RequestedPropertyName)
    End Sub
    Sub RequestCallback(ByVal sender As Object, ByVal RequestedPropertyName As String) Implements iPropertyNotify.RequestCallback
        If jw IsNot Nothing Then jw.RequestCallback(sender, RequestedPropertyName)
    End Sub

End Class
End Namespace
