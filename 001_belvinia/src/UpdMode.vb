Namespace belvinia
''' <summary>
''' When the program looks for updates (Settings.AutoUpdate; 1 is the default).
''' </summary>
Friend Enum UpdMode
    Disabled = 0
    Startup = 1
    Weekly = 2
End Enum
End Namespace
