' Declares a SettingsPage subclass that adds no members of its own.
Namespace belvinia
Class Page1General
    Inherits SettingsPage

End Class
End Namespace
