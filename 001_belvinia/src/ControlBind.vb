Namespace belvinia
''' <summary>
''' One binding between a control's property and a setting, as SetBinder keeps them.
''' </summary>
Friend Class ControlBind
    Inherits SetBinder.Bind
End Class
End Namespace
