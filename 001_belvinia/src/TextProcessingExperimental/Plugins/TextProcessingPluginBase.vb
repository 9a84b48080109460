' Base class for text plugins, supplying the processing flags, the Process entry point and an
' Enabled switch that callers check before running a plugin.
Imports belvinia.TextProcessingExperimental

Namespace belvinia.TextProcessingExperimental.Plugins
Public MustInherit Class TextProcessingPluginBase
    Implements iTextProcessingPlugin

    Public MustOverride ReadOnly Property ProcessingFlags As ProcessingFlags Implements iTextProcessingPlugin.ProcessingFlags
    Public MustOverride Sub Process(ByVal Processing As Draft) Implements iTextProcessingPlugin.Process

    Private _Enabled As Boolean = True
    Public Property Enabled As Boolean
        Get
            Return _Enabled
        End Get
        Friend Set(ByVal value As Boolean)
            _Enabled = value
        End Set
    End Property

End Class
End Namespace
